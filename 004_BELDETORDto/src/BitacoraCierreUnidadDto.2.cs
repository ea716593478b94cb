using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase de tipo Data Transfer Object
    /// </summary>
    public class BitacoraCierreUnidadDto : AbstractDto
    {
        #region Constructores
        /// <summary>
        /// Constructor por default
        /// </summary>
        public BitacoraCierreUnidadDto() { }
        #endregion

        

        #region DTO

        #region BitacoraCierreUnidadDto
        /// <summary>
        /// Propiedad entera para obtener o asignar el identificador del cieere
        /// </summary>
        public int iIdCierre { get; set; }

        /// <summary>
        /// Propiedad DateTime para obtener o asignar la fecha de inicio del cierre.
        /// </summary>
        public DateTime dFechaInicio { get; set; }

        /// <summary>
        /// Propiedad DateTime para obtener o asignar la fecha de cierre.
        /// </summary>
        public DateTime? dFechaCierre { get; set; }
        #endregion
        #endregion

        /// <summary>
        /// Método que muestra toda la traza del objeto BitacoraCierreUnidadDto
        /// </summary>
        /// <returns>Retorna los datos del contenido de un registro en el siguiente orden:
        /// iIdCierre|dFechaInicio|dFechaCierre\n</returns>
        public override string ToString()
        {
            // No constructor sets values, so a new instance traces id 0 and the date of
            // DateTime.MinValue as its start.
            string traza = "";
            traza += base.ToString();
            traza += iIdCierre.ToString() + "|";
            traza += dFechaInicio.ToShortDateString() + "|";
            // dFechaCierre may be null and then leaves an empty slot; a set value prints only its
            // short date.
            traza += dFechaCierre?.ToShortDateString() + "|";
            return traza;
        }
    }
}
