/*
 * Holds one EvDRespuestaExamen entry of eight values. Three of them are nullable so that a missing
 * value can be represented: two short keys and bActivo. The rest are strings that start empty.
 * Values arrive through the eight-argument constructor, through setters, or by copy, and ToString
 * writes them in declaration order after base.ToString(), each with a trailing pipe.
 */
namespace BELDETOR.Dto
{
    public class EvDRespuestaExamenDto : AbstractDto
    {
        /// <summary>
        /// The nullable fields start with values (0 and false), not null, so an untouched instance
        /// prints 0 and False for them.
        /// </summary>
        private short? iconsecutivo = 0;
        private string scveexamen = "";
        private string scurpNino = "";
        private string scvepregunta = "";
        private string scverespuesta = "";
        private short? icvetipoevaluacion = 0;
        private string sobservacion = "";
        private bool? bactivo = false;

        #region Constructors
        public EvDRespuestaExamenDto() { }

        /// <summary>
        /// The parameters follow the same order as the fields and as ToString's output. Adding a
        /// field means updating all three places in step.
        /// </summary>
        public EvDRespuestaExamenDto(
            short? iconsecutivo, 
            string scveexamen, 
            string scurpNino, 
            string scvepregunta, 
            string scverespuesta, 
            short? icvetipoevaluacion, 
            string sobservacion, 
            bool? bactivo)
        {
            this.iconsecutivo = iconsecutivo;
            this.scveexamen = scveexamen;
            this.scurpNino = scurpNino;
            this.scvepregunta = scvepregunta;
            this.scverespuesta = scverespuesta;
            this.icvetipoevaluacion = icvetipoevaluacion;
            this.sobservacion = sobservacion;
            this.bactivo = bactivo;
        }

        /// <summary>
        /// Copies field by field. Nullable values are copied and strings are immutable, so a later
        /// change to a property on either instance does not show in the other.
        /// </summary>
        public EvDRespuestaExamenDto(EvDRespuestaExamenDto dto)
        {
            this.iconsecutivo = dto.iconsecutivo;
            this.scveexamen = dto.scveexamen;
            this.scurpNino = dto.scurpNino;
            this.scvepregunta = dto.scvepregunta;
            this.scverespuesta = dto.scverespuesta;
            this.icvetipoevaluacion = dto.icvetipoevaluacion;
            this.sobservacion = dto.sobservacion;
            this.bactivo = dto.bactivo;
        }
        #endregion Constructors
         
        #region Getter y Setter
        /// <summary>
        /// Get and Set iConsecutivo
        /// </summary>
        public short? iConsecutivo
        {
            get { return this.iconsecutivo; }
            set { this.iconsecutivo = value; }
        }

        /// <summary>
        /// Get and Set sCveExamen
        /// </summary>
        public string sCveExamen
        {
            get { return this.scveexamen; }
            set { this.scveexamen = value; }
        }

        /// <summary>
        /// Get and Set sCURPNino
        /// </summary>
        public string sCURPNino
        {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }
        }

        /// <summary>
        /// Get and Set sCvePregunta
        /// </summary>
        public string sCvePregunta
        {
            get { return this.scvepregunta; }
            set { this.scvepregunta = value; }
        }

        /// <summary>
        /// Get and Set sCveRespuesta
        /// </summary>
        public string sCveRespuesta
        {
            get { return this.scverespuesta; }
            set { this.scverespuesta = value; }
        }

        /// <summary>
        /// Get and Set iCveTipoEvaluacion
        /// </summary>
        public short? iCveTipoEvaluacion
        {
            get { return this.icvetipoevaluacion; }
            set { this.icvetipoevaluacion = value; }
        }

        /// <summary>
        /// Get and Set sObservacion
        /// </summary>
        public string sObservacion
        {
            get { return this.sobservacion; }
            set { this.sobservacion = value; }
        }

        /// <summary>
        /// Get and Set bActivo
        /// </summary>
        public bool? bActivo
        {
            get { return this.bactivo; }
            set { this.bactivo = value; }
        }
        #endregion

        #region Metodos
        /// <summary>
        /// A nullable value prints as its plain value, or as an empty string when it is null.
        /// bActivo therefore prints True, False or nothing.
        /// </summary>
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.iConsecutivo + "|";
            row = row + this.sCveExamen + "|";
            row = row + this.sCURPNino + "|";
            row = row + this.sCvePregunta + "|";
            row = row + this.sCveRespuesta + "|";
            row = row + this.iCveTipoEvaluacion + "|";
            row = row + this.sObservacion + "|";
            // If sObservacion and bActivo are both null, the row ends in two empty segments, ||.
            row = row + this.bActivo + "|";
            return row;
        }
        #endregion Metodos
    }
}
