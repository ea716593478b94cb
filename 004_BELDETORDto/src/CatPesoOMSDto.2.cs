/*
 * Holds one reference row keyed by iEdad, the string sGenero and the time-unit string
 * sUnidadTiempo, with fPesoIdeal and fDesviacionStd stored as single-precision floats. Only the
 * strings can be null. No setter checks ranges, so negative ages or deviations are stored as
 * given. The row is filled by constructor, copy constructor or setters and printed pipe-separated
 * by ToString.
 */
namespace BELDETOR.Dto
{
    public class CatPesoOMSDto : AbstractDto
    {
        private int iedad = 0;
        private string sgenero = "";
        private string sunidadtiempo = "";
        /// <summary>
        /// A float keeps about seven significant digits, so values taken from a decimal or double
        /// source may be rounded when stored here.
        /// </summary>
        private float fpesoideal = 0;
        private float fdesviacionstd = 0;

        public CatPesoOMSDto()
        { 
        } 
 
        public CatPesoOMSDto(int iedad, string sgenero, string sunidadtiempo, float fpesoideal, float fdesviacionstd) 
        { 
                this.iedad=iedad; 
                this.sgenero=sgenero; 
                this.sunidadtiempo=sunidadtiempo; 
                this.fpesoideal=fpesoideal; 
                this.fdesviacionstd=fdesviacionstd; 
        } 
 
        /// <summary>
        /// Copies the five fields. A null argument throws NullReferenceException.
        /// </summary>
        public CatPesoOMSDto(CatPesoOMSDto dto) 
        { 
            this.iedad = dto.iedad; 
            this.sgenero = dto.sgenero; 
            this.sunidadtiempo = dto.sunidadtiempo; 
            this.fpesoideal = dto.fpesoideal; 
            this.fdesviacionstd = dto.fdesviacionstd; 
        }

        //Getters y Setters
 
        public int iEdad 
        { 
            get 
            { 
                return iedad; 
            } 
            set
            { 
                this.iedad = value; 
            } 
        } 
 
 
        public string sGenero 
        { 
            get 
            { 
                return sgenero; 
            } 
            set
            { 
                this.sgenero = value; 
            } 
        } 
 
 
        public string sUnidadTiempo 
        { 
            get 
            { 
                return sunidadtiempo; 
            } 
            set
            { 
                this.sunidadtiempo = value; 
            } 
        } 
 
 
        public float fPesoIdeal 
        { 
            get 
            { 
                return fpesoideal; 
            } 
            set
            { 
                this.fpesoideal = value; 
            } 
        } 
 
 
        public float fDesviacionStd 
        { 
            get 
            { 
                return fdesviacionstd; 
            } 
            set
            { 
                this.fdesviacionstd = value; 
            } 
        }


        //Resto

        public override string ToString() 
        { 
            // Floats are formatted with the current culture, so 3.5 prints as "3,5" where the
            // decimal separator is a comma. Anything parsing this text back must use the same
            // culture.
            string SharpToString = ""; 
 
            SharpToString += base.ToString(); 
            SharpToString+= this.iEdad.ToString() + "|"; 
            SharpToString+= this.sGenero + "|"; 
            SharpToString+= this.sUnidadTiempo + "|"; 
            SharpToString+= this.fPesoIdeal.ToString() + "|"; 
            SharpToString+= this.fDesviacionStd.ToString() + "|"; 
 
            return SharpToString ; 
        } 
    }
}
