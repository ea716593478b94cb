/*
 * Holds one vaccination scheme record: an integer key, a description, and a start and an end date.
 * The value constructor and the copy constructor fill the same four fields. ToString writes those
 * four after the AbstractDto text, each followed by "|".
 */
namespace BELDETOR.Dto {
    using System;

    public class EsquemaVacunacionDto : AbstractDto {
        private int icveEsquemaVacunacion = 0;
        private string sdescripcion = "";
        /// <summary>
        /// Both dates default to the moment the object is created, so a new instance never holds
        /// DateTime.MinValue. Two default instances built at different times carry different dates
        /// even though no caller set them.
        /// </summary>
        private System.DateTime dfechaInicial = DateTime.Now;
        private System.DateTime dfechaFinal= DateTime.Now;

        public EsquemaVacunacionDto() {
        }

        public EsquemaVacunacionDto(int icveEsquemaVacunacion, string sdescripcion, int icveEstadoCivil, DateTime dfechaInicial, DateTime dfechaFinal) {
            this.icveEsquemaVacunacion = icveEsquemaVacunacion;
            this.sdescripcion = sdescripcion;
            this.dfechaInicial = dfechaInicial;
            this.dfechaFinal = dfechaFinal;
        }

        /// <summary>
        /// The four fields are copied one by one. DateTime is a value type, so the copy's dates are
        /// independent of the source's dates.
        /// </summary>
        public EsquemaVacunacionDto(EsquemaVacunacionDto dto) {
            this.icveEsquemaVacunacion = dto.icveEsquemaVacunacion;
            this.sdescripcion = dto.sdescripcion;
            this.dfechaInicial = dto.dfechaInicial;
            this.dfechaFinal = dto.dfechaFinal;
        }
        
        
        public int iCveEsquemaVacunacion {
            get {
                return this.icveEsquemaVacunacion;
            }
            set {
                this.icveEsquemaVacunacion = value;
            }
        }
     
        public string sDescripcion {
            get {
                return this.sdescripcion;
            }
            set {
                this.sdescripcion = value;
            }
        }
      
        public System.DateTime dFechaInicial {
            get {
                return this.dfechaInicial;
            }
            set {
                this.dfechaInicial = value;
            }
        }
      
        public System.DateTime dFechaFinal {
            get {
                return this.dfechaFinal;
            }
            set {
                this.dfechaFinal = value;
            }
        }

        public override string ToString()
        {
            string strWhere = "";
            strWhere += base.ToString();
            strWhere += this.iCveEsquemaVacunacion + "|";
            strWhere += this.sDescripcion + "|";
            // Concatenation formats both dates with the current thread culture, so the same object
            // can produce different text on machines with different regional settings.
            strWhere += this.dFechaInicial + "|";
            strWhere += this.dFechaFinal + "|";
            return strWhere;
        }
    }
}
