using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Data object for a child's medical assessment; the constructors write the backing fields
    /// directly instead of the properties.
    /// </summary>
    public class DictamenMedicoDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla dictamenesmedicos de BD
        private string scurpNino = "";
        private DateTime dfecharevisionmedica = DateTime.Now;
        private short icveindpeso = 0;
        private short icveindtalla = 0;
        private string sobservaciones = "";
        private bool brequiererevaloracion = false;
        /// <summary>
        /// The reassessment date is nullable but defaults to DateTime.Now, not null; callers must
        /// set null explicitly to mean no date.
        /// </summary>
        private DateTime? dfecharevaloracion = DateTime.Now;
        #endregion

        #region Constructores
        public DictamenMedicoDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="scurpNino">SCURPNino</param>
        /// <param name="dfecharevisionmedica">Dfecharevisionmedica</param>
        /// <param name="icveindpeso">Icveindpeso</param>
        /// <param name="icveindtalla">Icveindtalla</param>
        /// <param name="sobservaciones">Sobservaciones</param>
        /// <param name="brequiererevaloracion">Brequiererevaloracion</param>
        /// <param name="dfecharevaloracion">Dfecharevaloracion</param>
        public DictamenMedicoDto(string scurpNino, DateTime dfecharevisionmedica, short icveindpeso, 
                                 short icveindtalla, string sobservaciones, bool brequiererevaloracion, 
                                 DateTime? dfecharevaloracion)
        {
            // Arguments are stored as given, with no check that the reassessment date matches the
            // requires-reassessment flag.
            this.scurpNino = scurpNino;
            this.dfecharevisionmedica = dfecharevisionmedica;
            this.icveindpeso = icveindpeso;
            this.icveindtalla = icveindtalla;
            this.sobservaciones = sobservaciones;
            this.brequiererevaloracion = brequiererevaloracion;
            this.dfecharevaloracion = dfecharevaloracion;

        }
        #endregion
        
        #region Constructor para clonar
        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto DictamenMedicoDto a clonar</param>
        public DictamenMedicoDto(DictamenMedicoDto dto) 
        {
            // Straight field copy from the source; a null dto throws NullReferenceException.
            this.scurpNino = dto.scurpNino;
            this.dfecharevisionmedica = dto.dfecharevisionmedica;
            this.icveindpeso = dto.icveindpeso;
            this.icveindtalla = dto.icveindtalla;
            this.sobservaciones = dto.sobservaciones;
            this.brequiererevaloracion = dto.brequiererevaloracion;
            this.dfecharevaloracion = dto.dfecharevaloracion;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// CURP del niño
        /// </summary>
        public string sCURPNino
        {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }

        }

        /// <summary>
        /// Fecha de la evaluación
        /// </summary>
        public DateTime dFechaRevisionMedica
        {
            get { return this.dfecharevisionmedica; }
            set { this.dfecharevisionmedica = value; }

        }

        /// <summary>
        /// Indicado si el peso es adecuado para la edad del niño
        /// </summary>
        public short iCveIndPeso
        {
            get { return this.icveindpeso; }
            set { this.icveindpeso = value; }

        }

        /// <summary>
        /// Indicador si la talla es adecuado para la edad del niño
        /// </summary>
        public short iCveIndTalla
        {
            get { return this.icveindtalla; }
            set { this.icveindtalla = value; }

        }

        /// <summary>
        /// Observaciones del médico con respecto al niño
        /// </summary>
        public string sObservaciones
        {
            get { return this.sobservaciones; }
            set { this.sobservaciones = value; }
        }

        /// <summary>
        /// Indicador si el niño requiere revaloración médica
        /// </summary>
        public bool bRequiereRevaloracion
        {
            get { return this.brequiererevaloracion; }
            set { this.brequiererevaloracion = value; }
        }

        /// <summary>
        /// Fecha de la reevaluación
        /// </summary>
        public DateTime? dFechaRevaloracion
        {
            get { return this.dfecharevaloracion; }
            set { this.dfecharevaloracion = value; }

        }
        
        /// <summary>
        /// Joins the base text and every field with a trailing pipe each; text fields containing a
        /// pipe would shift the fields.
        /// </summary>
        public override string ToString()
        {
            string strInfo = "";
            strInfo += base.ToString();
            strInfo += this.sCURPNino + "|";
            // Full date and time in the current culture, unlike the non-working-day type, which
            // prints only the date.
            strInfo += this.dFechaRevisionMedica.ToString() + "|";
            strInfo += this.iCveIndPeso.ToString() + "|";
            strInfo += this.iCveIndTalla.ToString() + "|";
            strInfo += this.sObservaciones + "|";
            strInfo += this.bRequiereRevaloracion.ToString() + "|";
            // A null nullable DateTime prints as an empty string, so a missing reassessment date
            // shows as "||".
            strInfo += this.dFechaRevaloracion.ToString() + "|";

            return strInfo;
        }

        #endregion
    }
}
