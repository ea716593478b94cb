/*
 * Pairs two strings, sIdCampo and sNomCampo, in a mutable object with a two-argument constructor,
 * a copy constructor and a pipe-separated ToString.
 */
namespace BELDETOR.Dto
{
    public class ComponenteDto: AbstractDto
    {
        private string sidCampo = "";
        private string snomCampo = "";

        public ComponenteDto()
        { 
        } 
 
        /// <summary>
        /// Stores both arguments unchanged, including nulls.
        /// </summary>
        public ComponenteDto(string sidCampo, string snomCampo) 
        { 
                this.sidCampo=sidCampo; 
                this.snomCampo=snomCampo; 
        } 
 
        /// <summary>
        /// A null argument throws NullReferenceException when its fields are read.
        /// </summary>
        public ComponenteDto(ComponenteDto dto) 
        { 
            this.sidCampo = dto.sidCampo; 
            this.snomCampo = dto.snomCampo; 
        }

        //Set y Gets
 
        public string sIdCampo 
        { 
            get 
            { 
                return sidCampo; 
            } 
            set
            { 
                this.sidCampo = value; 
            } 
        } 
 
 
        public string sNomCampo 
        { 
            get 
            { 
                return snomCampo; 
            } 
            set
            { 
                this.snomCampo = value; 
            } 
        }

        //Resto

        public override string ToString() 
        { 
            // A null string adds nothing, so a pair holding only sIdCampo "x" renders as the base
            // text plus "x||".
            string SharpToString = ""; 
 
            SharpToString += base.ToString(); 
            SharpToString+= this.sIdCampo + "|"; 
            SharpToString+= this.sNomCampo + "|"; 
 
            return SharpToString ; 
        } 
    }
}
