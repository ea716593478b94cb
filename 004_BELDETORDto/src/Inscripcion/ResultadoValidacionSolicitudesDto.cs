/*
 * Carries a validation outcome as a Mensaje text and a continuaProceso flag. Mensaje starts null
 * and continuaProceso false until a caller sets them.
 */
namespace BELDETOR.Dto.Inscripcion
{
    public class ResultadoValidacionSolicitudesDto
    {
        #region Attributes
        #endregion

        #region Default constructor
        public ResultadoValidacionSolicitudesDto() { }
        #endregion

        #region Class specific
        public string Mensaje { get; set; }

        public bool continuaProceso { get; set; }
        #endregion
    }
}
