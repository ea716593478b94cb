/*
 * Holds one reference row with five values: iEdad, sGenero, sUnidadTiempo, fTallaIdeal and
 * fDesviacionStd, the last two as single-precision floats. It has the same shape as the weight
 * table row, with fTallaIdeal in place of fPesoIdeal. The setters store values as given, with no
 * range or unit checks. ToString prints the row pipe-separated after the base class text.
 */
namespace BELDETOR.Dto
{
    public class CatTallaOMSDto:AbstractDto
    {
        private int iedad = 0;
        private string sgenero = "";
        private string sunidadtiempo = "";
        /// <summary>
        /// A float holds about seven significant digits, so more precise inputs are rounded when
        /// assigned.
        /// </summary>
        private float ftallaideal = 0;
        private float fdesviacionstd = 0;

        public CatTallaOMSDto()
        { 
        } 
 
        public CatTallaOMSDto(int iedad, string sgenero, string sunidadtiempo, float ftallaideal, float fdesviacionstd) 
        { 
                this.iedad=iedad; 
                this.sgenero=sgenero; 
                this.sunidadtiempo=sunidadtiempo; 
                this.ftallaideal=ftallaideal; 
                this.fdesviacionstd=fdesviacionstd; 
        } 
 
        /// <summary>
        /// Copies field by field. A null argument throws NullReferenceException.
        /// </summary>
        public CatTallaOMSDto(CatTallaOMSDto dto) 
        { 
            this.iedad = dto.iedad; 
            this.sgenero = dto.sgenero; 
            this.sunidadtiempo = dto.sunidadtiempo; 
            this.ftallaideal = dto.ftallaideal; 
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
 
 
        public float fTallaIdeal 
        { 
            get 
            { 
                return ftallaideal; 
            } 
            set
            { 
                this.ftallaideal = value; 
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
            // Age 12, gender "F", unit "M", ideal 80.5 and deviation 3 give the base text plus
            // "12|F|M|80.5|3|" under a culture that uses a dot. Under a comma culture the ideal
            // value prints as "80,5".
            string SharpToString = ""; 
 
            SharpToString += base.ToString(); 
            SharpToString+= this.iEdad.ToString() + "|"; 
            SharpToString+= this.sGenero + "|"; 
            SharpToString+= this.sUnidadTiempo + "|"; 
            SharpToString+= this.fTallaIdeal.ToString() + "|"; 
            SharpToString+= this.fDesviacionStd.ToString() + "|";
            return SharpToString ; 
        }
    }
}
