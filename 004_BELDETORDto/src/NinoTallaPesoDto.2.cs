/*
 * Holds one measurement entry for a CURP string: nPeso and nTalla as decimals, a measurement date,
 * observation and action texts, two Int32 codes, two optional Int16 indicator keys and an optional
 * decimal nPC. The constructors start from zeros, empty strings and the current time, take ten
 * values, or copy another instance. ToString lists every value, with nPC last, separated by pipes
 * after the base text.
 */
using System;

namespace BELDETOR.Dto
{    public class NinoTallaPesoDto : AbstractDto {
        #region Atributos
        private string scurpNino="";
            /// <summary>
            /// Decimal keeps exact base-10 values, so 12.50M stays 12.50 and prints with both
            /// decimals. The decimal separator follows the current culture.
            /// </summary>
            private decimal npeso=0.0M;
            private decimal ntalla=0.0M;
            /// <summary>
            /// Not Nullable, unlike the dates in JustificacionDto and NinoDto, so it always holds a
            /// value; the default is the construction time.
            /// </summary>
            private System.DateTime dfechaMedicion=System.DateTime.Now;
            private string sobservaciones="";
            private string sacciones="";
            private Int32 itallaPeso=0;
            private Int32 itipoTalla=0;
            /// <summary>
            /// A Nullable&lt;short&gt; initialized from an Int16 zero through the implicit
            /// conversion, so it starts at 0 rather than null. The setter still accepts null.
            /// </summary>
            private Nullable<short> icveindpeso = (Int16)0;
            private Nullable<short> icveindtalla = (Int16)0;
        #endregion
        #region Contructores
        public NinoTallaPesoDto() {
        }

        /// <summary>
        /// The two indicator arguments are plain Int16 and convert implicitly to the Nullable
        /// fields, so this constructor always yields non-null indicators.
        /// </summary>
        public NinoTallaPesoDto(string scurpNino, decimal npeso, decimal ntalla, System.DateTime dfechaMedicion, string sobservaciones, string sacciones, Int32 itallaPeso, Int32 itipoTalla, Int16 icveindpeso, Int16 icveindtalla) {
            this.scurpNino = scurpNino;
            this.npeso = npeso;
            this.ntalla = ntalla;
            this.dfechaMedicion = dfechaMedicion;
            this.sobservaciones = sobservaciones;
            this.sacciones = sacciones;
            this.itallaPeso = itallaPeso;
            this.itipoTalla = itipoTalla;
            this.icveindpeso = icveindpeso;
            this.icveindtalla = icveindtalla;
        }

        public NinoTallaPesoDto(NinoTallaPesoDto dto) {
            this.scurpNino = dto.scurpNino;
            this.npeso = dto.npeso;
            this.ntalla = dto.ntalla;
            this.dfechaMedicion = dto.dfechaMedicion;
            this.sobservaciones = dto.sobservaciones;
            this.sacciones = dto.sacciones;
            this.itallaPeso = dto.itallaPeso;
            this.itipoTalla = dto.itipoTalla;
            this.icveindpeso = dto.icveindpeso;
            this.icveindtalla = dto.icveindtalla;
        }
        #endregion
        #region Propiedades
        public string sCURPNino {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }
        }
        public decimal nPeso {
            get { return this.npeso; }
            set { this.npeso = value; }
        }
        public decimal nTalla {
            get { return this.ntalla; }
            set { this.ntalla = value; }
        }
        public System.DateTime dFechaMedicion {
            get { return this.dfechaMedicion; }
            set { this.dfechaMedicion = value; }
        }
        public string sObservaciones {
            get { return this.sobservaciones; }
            set { this.sobservaciones = value; }
        }
        public string sAcciones {
            get { return this.sacciones; }
            set { this.sacciones = value; }
        }
        public Int32 iTallaPeso {
            get { return this.itallaPeso; }
            set { this.itallaPeso = value; }
        }
        public Int32 iTipoTalla {
            get { return this.itipoTalla; }
            set { this.itipoTalla = value; }
        }
        public Nullable<Int16> iCveIndPeso {
            get { return this.icveindpeso; }
            set { this.icveindpeso = value; }
        }
        public Nullable<Int16> iCveIndTalla {
            get { return this.icveindtalla; }
            set { this.icveindtalla = value; }
        }
        /// <summary>
        /// An auto-property with no backing field declared here; it starts null until assigned.
        /// </summary>
        public Nullable<Decimal> nPC { get; set; }
		#endregion
        #region Metodos
        /// <summary>
        /// A null nPC adds nothing, so with nPC unset and iCveIndTalla at 0 the string ends in
        /// "0||". With nPeso 12.5 and nTalla 80, the second and third slots read "12.5|80|" in a
        /// culture that uses a dot.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sCURPNino + "|";
            cla = cla + this.nPeso + "|";
            cla = cla + this.nTalla + "|";
            cla = cla + this.dFechaMedicion.ToString() + "|";
            cla = cla + this.sObservaciones + "|";
            cla = cla + this.sAcciones + "|";
            cla = cla + this.iTallaPeso + "|";
            cla = cla + this.iTipoTalla + "|";
            cla = cla + this.iCveIndPeso + "|";
            cla = cla + this.iCveIndTalla + "|";
            cla = cla + this.nPC + "|";
            return cla;
        }
		#endregion
    }
}
