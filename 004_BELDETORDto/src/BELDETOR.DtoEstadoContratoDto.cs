/*
 * Holds one contract-status entry: a nullable short clave and a description. It has the usual
 * constructors, a pipe-delimited ToString and an override of StartNullDto.
 */
using System;

namespace BELDETOR.Dto
{
    public class EstadoContratoDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla estadoscontratos de BD
        /// <summary>
        /// Nullable, so a caller can store null through the constructor or the setter, though the
        /// initializer and StartNullDto both use 0.
        /// </summary>
        private Int16? sicveEstadoContrato = 0;
        private string sdescripcion = "";
        #endregion

        #region Constructores
        public EstadoContratoDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="sicveEstadoContrato">SiCveEstadoContrato</param>
        /// <param name="sdescripcion">Descripción</param>
        public EstadoContratoDto(Int16? sicveEstadoContrato, string sdescripcion)
        {
            this.siCveEstadoContrato = sicveEstadoContrato;
            this.sDescripcion = sdescripcion;
        }
        #endregion
        
        #region Constructor para clonar
        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto EstadoContratoDto a clonar</param>
        public EstadoContratoDto(EstadoContratoDto dto) 
        {
            // Reads the source's fields and writes through this instance's properties; both are
            // pass-through, so the values match exactly.
            this.siCveEstadoContrato = dto.sicveEstadoContrato;
            this.sDescripcion = dto.sdescripcion;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Clave del estado del contrato.
        /// </summary>
        public Int16? siCveEstadoContrato
        {
            get { return this.sicveEstadoContrato; }
            set { this.sicveEstadoContrato = value; }
        }

        /// <summary>
        /// Descripción del estado del contrato.
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        public override string ToString()
        {
            string strInfo = "";
            strInfo += base.ToString();
            // A clave with no value prints as an empty string, so a null clave with description
            // "Vigente" gives the base text plus "|Vigente|".
            strInfo += this.siCveEstadoContrato.ToString() + "|";
            strInfo += this.sDescripcion  + "|";

            return strInfo;
        }

        /// <summary>
        /// Método que sobrecarga el método StartNullDto
        /// </summary>
        public override void StartNullDto()
        {
            // Resets the clave to 0 rather than null and the description to null, so after this
            // call ToString shows "0|" followed by an empty segment.
            this.siCveEstadoContrato = 0;
            this.sDescripcion = null;
        }
        #endregion
    }
}
