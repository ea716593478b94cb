/*
 * Records a meal-time exchange for one unit: location codes, the developed-minute, schedule and
 * menu keys, the exchange date and a send flag, with references to the minute, schedule and menu
 * objects.
 */
using System;

namespace BELDETOR.Dto
{
    public class Pca_IntercambioTiempoAlimentacionDto : AbstractDto
    {

        #region Properties
        public int iCveIntercambioTiempoAlimentacion { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        public int iCveMinutaDesarrollada { get; set; }
        public int iCveHorarioAlimentacion { get; set; }
        public int iCveMenu { get; set; }
        /// <summary>
        /// A non-nullable DateTime, so an instance that never sets it holds DateTime.MinValue.
        /// </summary>
        public DateTime dFechaIntercambio { get; set; }
        public bool bEnviar { get; set; }
        #endregion

        #region Propiedades
        public Pca_MinutaDesarrolladaDto Pca_MinutaDesarrolladaDto { get; set; }
        public Pca_HorarioAlimentacionDto Pca_HorarioAlimentacionDto { get; set; }
        public Pca_MenuDto Pca_MenuDto { get; set; }
        #endregion

        #region Constructores
        public Pca_IntercambioTiempoAlimentacionDto()
        {
        }
        #endregion

        #region Metodos
        public override String ToString()
        {
            String salida = "";
            // Begins with the base text and '|'. The exchange date prints in the current culture's
            // default format, so the string can differ between machines.
            salida = base.ToString() + "|";
            salida += iCveIntercambioTiempoAlimentacion.ToString() + "|";
            salida += CveNumeroUnidad + "|";
            salida += CveDelegacion + "|";
            salida += CveEsquema + "|";
            salida += CveLocalidad + "|";
            salida += iCveMinutaDesarrollada.ToString() + "|";
            salida += iCveHorarioAlimentacion.ToString() + "|";
            salida += iCveMenu.ToString() + "|";
            salida += dFechaIntercambio.ToString() + "|";
            salida += bEnviar.ToString() + "|";
            return salida;
        }

        #endregion
    }
}
