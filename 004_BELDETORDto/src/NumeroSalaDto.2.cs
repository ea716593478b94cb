/*
 * Holds a description, an sCveNumeroSala key, a short description, two Int32 bounds (iEdadMinima
 * and iEdadMaxima) each paired with a unit string, and an sCveRegimen key. The constructors build
 * it empty, from eight values or as a copy, and ToString joins the eight fields with pipes after
 * the base text.
 */
using System;

namespace BELDETOR.Dto
{    public class NumeroSalaDto : AbstractDto {
        #region Atributos
        private string sdescripcion="";
            private string scveNumeroSala="";
            private string sdescripcionCorta="";
            /// <summary>
            /// Nothing here checks that iEdadMinima is below iEdadMaxima or that the two unit
            /// strings agree, so a range must be read together with its units.
            /// </summary>
            private Int32 iedadMinima=0;
            private string sunidadEdadMinima="";
            private Int32 iedadMaxima=0;
            /// <summary>
            /// Backs the property spelled sUnidadMaxmia; code reaching this value must use that
            /// spelling.
            /// </summary>
            private string sunidadMaxima="";
            private string scveRegimen="";
        #endregion
        #region Contructores
        public NumeroSalaDto() {
        }

        /// <summary>
        /// Takes eight positional arguments, six of them strings, in this order: description, key,
        /// short description, minimum, its unit, maximum, its unit, regime. The compiler only
        /// catches a mix-up between a string and an Int32.
        /// </summary>
        public NumeroSalaDto(string sdescripcion, string scveNumeroSala, string sdescripcionCorta, Int32 iedadMinima, string sunidadEdadMinima, Int32 iedadMaxima, string sunidadMaxima, string scveRegimen) {
            this.sdescripcion = sdescripcion;
            this.scveNumeroSala = scveNumeroSala;
            this.sdescripcionCorta = sdescripcionCorta;
            this.iedadMinima = iedadMinima;
            this.sunidadEdadMinima = sunidadEdadMinima;
            this.iedadMaxima = iedadMaxima;
            this.sunidadMaxima = sunidadMaxima;
            this.scveRegimen = scveRegimen;
        }

        public NumeroSalaDto(NumeroSalaDto dto) {
            this.sdescripcion = dto.sdescripcion;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.sdescripcionCorta = dto.sdescripcionCorta;
            this.iedadMinima = dto.iedadMinima;
            this.sunidadEdadMinima = dto.sunidadEdadMinima;
            this.iedadMaxima = dto.iedadMaxima;
            this.sunidadMaxima = dto.sunidadMaxima;
            this.scveRegimen = dto.scveRegimen;
        }
        #endregion
        #region Propiedades
        public string sDescripcion {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
        public string sCveNumeroSala {
            get { return this.scveNumeroSala; }
            set { this.scveNumeroSala = value; }
        }
        public string sDescripcionCorta {
            get { return this.sdescripcionCorta; }
            set { this.sdescripcionCorta = value; }
        }
        public Int32 iEdadMinima {
            get { return this.iedadMinima; }
            set { this.iedadMinima = value; }
        }
        public string sUnidadEdadMinima {
            get { return this.sunidadEdadMinima; }
            set { this.sunidadEdadMinima = value; }
        }
        public Int32 iEdadMaxima {
            get { return this.iedadMaxima; }
            set { this.iedadMaxima = value; }
        }
        public string sUnidadMaxmia {
            get { return this.sunidadMaxima; }
            set { this.sunidadMaxima = value; }
        }
        public string sCveRegimen {
            get { return this.scveRegimen; }
            set { this.scveRegimen = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Prints in constructor order. The default constructor's empty strings and zero bounds
        /// give the base text plus "|||0||0|||".
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sDescripcion + "|";
            cla = cla + this.sCveNumeroSala + "|";
            cla = cla + this.sDescripcionCorta + "|";
            cla = cla + this.iEdadMinima + "|";
            cla = cla + this.sUnidadEdadMinima + "|";
            cla = cla + this.iEdadMaxima + "|";
            cla = cla + this.sUnidadMaxmia + "|";
            cla = cla + this.sCveRegimen + "|";
            return cla;
        }
		#endregion
    }
}
