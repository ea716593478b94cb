/*
 * Holds one record of nine values on top of BaseDto: an int iCveIntercambioTiempoAlimentacion,
 * four strings, three more ints and a DateTime. An instance can be made empty, from all nine
 * values in order, or as a copy of another instance. ToString turns it into a single
 * pipe-delimited line that follows the base class's own text. No constructor checks its input, so
 * null strings and any int or date values are stored as given.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// [Serializable] lets runtime serializers write every auto-property's backing field. A new
    /// property whose type is not serializable would make serializing this class throw.
    /// </summary>
    [Serializable]
    public class Pca_IntercambioTiempoAlimentacionDtoSync : BaseDto
    {
        #region "Propiedades"

        public int iCveIntercambioTiempoAlimentacion { get; set; }

        public string sCveNumeroUnidad { get; set; }

        public string sCveDelegacion { get; set; }

        public string sCveEsquema { get; set; }

        public string sCveLocalidad { get; set; }

        public int iCveMinutaDesarrollada { get; set; }

        public int iCveHorarioAlimentacion { get; set; }

        public int iCveMenu { get; set; }

        public DateTime dFechaIntercambio { get; set; }


        #endregion
        #region "Constructores"
        public Pca_IntercambioTiempoAlimentacionDtoSync() : base ()
        {
        }

        /// <summary>
        /// Arguments map one-to-one onto the properties in declaration order, and base() runs
        /// implicitly before the body. The four string arguments sit side by side, so swapping two
        /// of them compiles without any warning.
        /// </summary>
        public Pca_IntercambioTiempoAlimentacionDtoSync(int CveIntercambioTiempoAlimentacion, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, int CveMinutaDesarrollada, int CveHorarioAlimentacion, int CveMenu, DateTime FechaIntercambio)
        {
            this.iCveIntercambioTiempoAlimentacion = CveIntercambioTiempoAlimentacion;
            this.sCveNumeroUnidad = CveNumeroUnidad;
            this.sCveDelegacion = CveDelegacion;
            this.sCveEsquema = CveEsquema;
            this.sCveLocalidad = CveLocalidad;
            this.iCveMinutaDesarrollada = CveMinutaDesarrollada;
            this.iCveHorarioAlimentacion = CveHorarioAlimentacion;
            this.iCveMenu = CveMenu;
            this.dFechaIntercambio = FechaIntercambio;
        }

        /// <summary>
        /// The copy is field by field. Every field is a value type or an immutable string, so a
        /// later change to one instance never shows in the other. A null dto throws
        /// NullReferenceException on the first read.
        /// </summary>
        public Pca_IntercambioTiempoAlimentacionDtoSync(Pca_IntercambioTiempoAlimentacionDtoSync dto)
        {
            this.iCveIntercambioTiempoAlimentacion = dto.iCveIntercambioTiempoAlimentacion;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveEsquema = dto.sCveEsquema;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.iCveMinutaDesarrollada = dto.iCveMinutaDesarrollada;
            this.iCveHorarioAlimentacion = dto.iCveHorarioAlimentacion;
            this.iCveMenu = dto.iCveMenu;
            this.dFechaIntercambio = dto.dFechaIntercambio;
        }
        #endregion
        #region "Metodos"
        /// <summary>
        /// Each value is followed by "|", so the result always ends with a separator. For example,
        /// key 7, unit "U1" and a null sCveDelegacion give the base text plus "7|U1||…". A null
        /// string adds nothing between its pipes.
        /// </summary>
        public override string ToString()
        {
            string sMensaje = "";
            sMensaje += base.ToString();
            sMensaje = sMensaje + this.iCveIntercambioTiempoAlimentacion.ToString() + "|";
            sMensaje = sMensaje + this.sCveNumeroUnidad + "|";
            sMensaje = sMensaje + this.sCveDelegacion + "|";
            sMensaje = sMensaje + this.sCveEsquema + "|";
            sMensaje = sMensaje + this.sCveLocalidad + "|";
            sMensaje = sMensaje + this.iCveMinutaDesarrollada.ToString() + "|";
            sMensaje = sMensaje + this.iCveHorarioAlimentacion.ToString() + "|";
            sMensaje = sMensaje + this.iCveMenu.ToString() + "|";
            // DateTime.ToString with no format uses the current culture's date and time pattern,
            // so the same value reads differently on machines with other regional settings.
            sMensaje = sMensaje + this.dFechaIntercambio.ToString() + "|";
            return sMensaje;
        }
        #endregion
    }
}
