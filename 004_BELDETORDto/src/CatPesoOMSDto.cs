/*
 * Holds five values (an integer iEdad, strings sGenero and sUnidadTiempo, floats fPesoIdeal and
 * fDesviacionStd) as a plain data object. It has a blank constructor, a full constructor and a
 * copying constructor. It writes the values as pipe-separated text after whatever
 * AbstractDto.ToString returns.
 */
using System;

namespace BELDETOR.Dto
{
    public class CatPesoOMSDto : AbstractDto
    {
        private int iedad = 0;
        private String sgenero = "";
        private String sunidadtiempo = "";
        private float fpesoideal = 0.0f;
        private float fdesviacionstd = 0.0f;

        public CatPesoOMSDto() { }

        public CatPesoOMSDto(int iedad, String sgenero, String sunidadtiempo, float fpesoideal, float fdesviacionstd)
        {
            this.iedad = iedad;
            this.sgenero = sgenero;
            this.sunidadtiempo = sunidadtiempo;
            this.fpesoideal = fpesoideal;
            this.fdesviacionstd = fdesviacionstd;
        }

        /// <summary>
        /// Copies the five fields one by one, and a null dto throws NullReferenceException at the
        /// first read. The strings are shared by reference, which is harmless because strings are
        /// immutable.
        /// </summary>
        public CatPesoOMSDto(CatPesoOMSDto dto)
        {
            this.iedad = dto.iedad;
            this.sgenero = dto.sgenero;
            this.sunidadtiempo = dto.sunidadtiempo;
            this.fpesoideal = dto.fpesoideal;
            this.fdesviacionstd = dto.fdesviacionstd;
        }

        public int iEdad
        {
            get { return iedad; }
            set { iedad = value; }
        }

        public String sGenero
        {
            get { return sgenero; }
            set { sgenero = value; }
        }

        public String sUnidadTiempo
        {
            get { return sunidadtiempo; }
            set { sunidadtiempo = value; }
        }

        public float fPesoIdeal
        {
            get { return fpesoideal; }
            set { fpesoideal = value; }
        }

        public float fDesviacionStd
        {
            get { return fdesviacionstd; }
            set { fdesviacionstd = value; }
        }

        /// <summary>
        /// Floats are turned into text with the current culture. With fPesoIdeal 9.5 and
        /// fDesviacionStd 1.1, the tail is "9.5|1.1|" under a dot-decimal culture and "9,5|1,1|"
        /// under a comma-decimal one. A null string field adds nothing before its pipe.
        /// </summary>
        public override string ToString()
        {
            String cadena = "";
            cadena += base.ToString();
            cadena += this.iEdad + "|";
            cadena += this.sGenero + "|";
            cadena += this.sUnidadTiempo + "|";
            cadena += this.fPesoIdeal + "|";
            cadena += this.fDesviacionStd + "|";
            return cadena;
        }
    }
}
