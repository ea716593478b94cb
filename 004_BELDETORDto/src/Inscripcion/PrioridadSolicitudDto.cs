/*
 * Holds one request-priority entry: an int id, a description, an int priority and an active flag,
 * all as public auto-properties with no logic or defaults beyond the type defaults.
 */
namespace BELDETOR.Dto.Inscripcion
{
    public class PrioridadSolicitudDto : AbstractDto
    {
        #region Attributes
        #endregion

        #region Default constructor
        public PrioridadSolicitudDto() { }
        #endregion

        #region Class specific
        public int iId { get; set; }

        public string cDescripcion { get; set; }

        public int iPrioridad { get; set; }

        public bool bActivo { get; set; }
        #endregion
    }
}
