/*
 * Holds one catalog row with four values: a nullable short key iCveIndTalla, the description
 * sDsIndTalla, a plain int iNumDesviacion and an action string sAccion. Only the key and the two
 * strings can be absent, because iNumDesviacion is non-nullable. The row is built by constructor,
 * copy or unchecked setters, and ToString writes the values pipe-separated after the base class
 * text.
 */
namespace BELDETOR.Dto
{
    public class CatIndTallaDto: AbstractDto
    {
        /// <summary>
        /// Defaults to 0, a real value. Passing null to the four-argument constructor creates a row
        /// with no key.
        /// </summary>
        private short? icveindtalla = 0;
        private string sdsindtalla = "";
        private int inumdesviacion = 0;
        private string saccion = "";

        public CatIndTallaDto()
        { 
        } 
 
        public CatIndTallaDto(short? icveindtalla, string sdsindtalla, int inumdesviacion, string saccion) 
        { 
                this.icveindtalla=icveindtalla; 
                this.sdsindtalla=sdsindtalla; 
                this.inumdesviacion=inumdesviacion; 
                this.saccion=saccion; 
        } 
 
        /// <summary>
        /// Copies the four fields. A null argument throws NullReferenceException.
        /// </summary>
        public CatIndTallaDto(CatIndTallaDto dto) 
        { 
            this.icveindtalla = dto.icveindtalla; 
            this.sdsindtalla = dto.sdsindtalla; 
            this.inumdesviacion = dto.inumdesviacion; 
            this.saccion = dto.saccion; 
        } 
        //Getters

        public short? iCveIndTalla 
        { 
            get 
            { 
                return icveindtalla; 
            } 
            set
            { 
                this.icveindtalla = value; 
            } 
        } 
 
 
        public string sDsIndTalla 
        { 
            get 
            { 
                return sdsindtalla; 
            } 
            set
            { 
                this.sdsindtalla = value; 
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
            // A missing key or a null string adds nothing between its pipes. For example, key 1,
            // description "B", iNumDesviacion -1 and a null action give the base text plus
            // "1|B|-1||".
            string SharpToString = ""; 
 
            SharpToString += base.ToString(); 
            SharpToString+= this.iCveIndTalla.ToString() + "|"; 
            SharpToString+= this.sDsIndTalla + "|"; 
            SharpToString+= this.iNumDesviacion.ToString() + "|"; 
            SharpToString+= this.sAccion + "|"; 
 
            return SharpToString ; 
        } 
    }
}
