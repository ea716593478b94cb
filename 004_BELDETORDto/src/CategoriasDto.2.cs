/*
 * Holds a category as a nullable short key and a description, with the usual constructors and
 * setters, a pipe-separated ToString and a StartNullDto override.
 */
namespace BELDETOR.Dto
{
    public class CategoriasDto: AbstractDto
    {
        /// <summary>
        /// This key is nullable, so the constructor or the setter can make it null. StartNullDto,
        /// however, sets it to 0.
        /// </summary>
        private short? sicveCategoria = 0;
        private string sdescCategoria = "";

        public CategoriasDto()
        { 
        } 
 
        public CategoriasDto(short? sicveCategoria, string sdescCategoria) 
        { 
                this.sicveCategoria=sicveCategoria; 
                this.sdescCategoria=sdescCategoria; 
        } 
 
        public CategoriasDto(CategoriasDto dto) 
        { 
            this.sicveCategoria = dto.sicveCategoria; 
            this.sdescCategoria = dto.sdescCategoria; 
        }

        public short? siCveCategoria 
        { 
            get 
            { 
                return sicveCategoria; 
            } 
            set
            { 
                this.sicveCategoria = value; 
            } 
        } 
 
 
        public string sDescCategoria 
        { 
            get 
            { 
                return sdescCategoria; 
            } 
            set
            { 
                this.sdescCategoria = value; 
            } 
        }

        //Resto
        public override string ToString() 
        { 
            // Key 3 with description "A" gives the base text plus "3|A|".
            string SharpToString = ""; 
 
            SharpToString += base.ToString(); 
            SharpToString+= this.siCveCategoria.ToString() + "|"; 
            SharpToString+= this.sDescCategoria + "|"; 
 
            return SharpToString ; 
        } 
 
        /// <summary>
        /// Sets the key to the value 0 and only the description to null, so ToString afterwards
        /// still shows "0|" followed by "|".
        /// </summary>
        public override  void StartNullDto() 
        { 
			this.siCveCategoria=0; 
			this.sDescCategoria=null; 
        } 
    }
}
