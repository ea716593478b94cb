/*
 * Holds one catalog row: a short key iCveIndPeso, the description sDsIndPeso, an int
 * iNumDesviacion and an action string sAccion. The key is a nullable short but iNumDesviacion is a
 * plain int, so only the key and the strings can be absent. Rows come from the four-argument
 * constructor, a copy, or the unchecked setters. ToString gives a pipe-separated form after the
 * base class text.
 */
namespace BELDETOR.Dto
{
    public class CatIndPesoDto: AbstractDto
    {
        /// <summary>
        /// Starts at 0, which is a real value. The four-argument constructor takes a nullable
        /// short, so a row can be created with no key.
        /// </summary>
        private short? icveindpeso = 0;
        private string sdsindpeso = "";
        private int inumdesviacion = 0;
        private string saccion = "";

        public CatIndPesoDto()
        { 
        } 
 
        public CatIndPesoDto(short? icveindpeso, string sdsindpeso, int inumdesviacion, string saccion) 
        { 
                this.icveindpeso=icveindpeso; 
                this.sdsindpeso=sdsindpeso; 
                this.inumdesviacion=inumdesviacion; 
                this.saccion=saccion; 
        } 
 
        /// <summary>
        /// Copies field by field. A null argument throws NullReferenceException.
        /// </summary>
        public CatIndPesoDto(CatIndPesoDto dto) 
        { 
            this.icveindpeso = dto.icveindpeso; 
            this.sdsindpeso = dto.sdsindpeso; 
            this.inumdesviacion = dto.inumdesviacion; 
            this.saccion = dto.saccion; 
        }

        //Getter y Setters 
 
        public short? iCveIndPeso 
        { 
            get 
            { 
                return icveindpeso; 
            } 
            set
            { 
                this.icveindpeso = value; 
            } 
        } 
 
 
        public string sDsIndPeso 
        { 
            get 
            { 
                return sdsindpeso; 
            } 
            set
            { 
                this.sdsindpeso = value; 
            } 
        } 
 
 
        public int iNumDesviacion 
        { 
            get 
            { 
                return inumdesviacion; 
            } 
            set
            { 
                this.inumdesviacion = value; 
            } 
        } 
 
 
        public string sAccion 
        { 
            get 
            { 
                return saccion; 
            } 
            set
            { 
                this.saccion = value; 
            } 
        }

        //Resto

        public override string ToString() 
        { 
            // A key with no value prints as an empty segment. For example, a null key with
            // iNumDesviacion 2 and empty strings renders as the base text plus "||2||".
            string SharpToString = ""; 
 
            SharpToString += base.ToString(); 
            SharpToString+= this.iCveIndPeso.ToString() + "|"; 
            SharpToString+= this.sDsIndPeso + "|"; 
            SharpToString+= this.iNumDesviacion.ToString() + "|"; 
            SharpToString+= this.sAccion + "|"; 
 
            return SharpToString ; 
        } 
    }
}
