/*
 * Carries a month string, a CURP string, an optional date and an observations string. The
 * constructors start empty, fill every field, or copy another instance. ToString gives a
 * pipe-delimited form, and StartNullDto resets every property to null.
 */
using System;

namespace BELDETOR.Dto
{    public class JustificacionDto : AbstractDto {
        #region Atributos
        private string smesIngreso="";
            private string scurpNino="";
            /// <summary>
            /// Nullable so the date can be cleared by StartNullDto, but it starts with the
            /// construction time rather than null.
            /// </summary>
            private Nullable<System.DateTime> dfecha=new Nullable<System.DateTime>(System.DateTime.Now);
            private string sobservaciones="";
        #endregion
        #region Contructores
        public JustificacionDto() {
        }

        /// <summary>
        /// Takes a plain DateTime and wraps it, so this constructor cannot produce a null date.
        /// </summary>
        public JustificacionDto(string smesIngreso, string scurpNino, System.DateTime dfecha, string sobservaciones) {
            this.smesIngreso = smesIngreso;
            this.scurpNino = scurpNino;
            this.dfecha = new Nullable<System.DateTime>(dfecha);
            this.sobservaciones = sobservaciones;
        }

        public JustificacionDto(JustificacionDto dto) {
            this.smesIngreso = dto.smesIngreso;
            this.scurpNino = dto.scurpNino;
            this.dfecha = dto.dfecha;
            this.sobservaciones = dto.sobservaciones;
        }
        #endregion
        #region Propiedades
        public string sMesIngreso {
            get { return this.smesIngreso; }
            set { this.smesIngreso = value; }
        }
        public string sCURPNino {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }
        }
        public Nullable<System.DateTime> dFecha {
            get { return this.dfecha; }
            set { this.dfecha = value; }
        }
        public string sObservaciones {
            get { return this.sobservaciones; }
            set { this.sobservaciones = value; }
        }
		#endregion
        #region Metodos
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sMesIngreso + "|";
            cla = cla + this.sCURPNino + "|";
            // A null date prints as an empty string, because Nullable.ToString returns "" when
            // there is no value.
            cla = cla + this.dFecha.ToString() + "|";
            cla = cla + this.sObservaciones + "|";
            return cla;
        }
        /// <summary>
        /// After this call every field is null. ToString then yields the base text followed by
        /// "||||", since null strings and an empty Nullable concatenate as nothing.
        /// </summary>
        public override void StartNullDto() {
            this.sMesIngreso = null;
            this.sCURPNino = null;
            this.dFecha = null;
            this.sObservaciones = null;
        }
		#endregion
    }
}
