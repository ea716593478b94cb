/*
 * Carries one detail row of a developed menu record between layers: identifying keys, nullable
 * ingredient, catalog, schedule and menu keys, original and substituted ingredient quantities,
 * attendee count, a scheduled time string, a report classification and a cycle counter. It can be
 * built empty, from all twenty values in one call, or as a copy of another instance. It inherits
 * bEjecutado and sMensaje from BaseDto. ToString writes BaseDto's text and then every value, each
 * followed by "|", in the same order the full constructor takes them. The class is marked
 * Serializable, as BaseDto is.
 */
using System;
using System.Data.SqlTypes;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// ValueObject que encapsula un registro de la tabla Pca_MinutaDesarrollada_Detalle
    ///</summary>
    [Serializable()]
    public class Pca_MinutaDesarrollada_DetalleDto : BaseDto
    {
        /// <summary>
        /// Leaves every field at its type default: the three int keys at 0, the six strings and the
        /// eleven nullable values at null. BaseDto starts bEjecutado as false and sMensaje as "".
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDto() { }
        /// <summary>
        /// Assigns each of the twenty parameters to the property of the same position, with no
        /// checks. Only CveMinutaDesarrollada_Detalle, CveMinutaDesarrollada and
        /// CveMenuPlatilloDesarrollado must carry a number. The six string parameters and the
        /// eleven nullable ones may be null, and null is stored as given.
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDto(int CveMinutaDesarrollada_Detalle, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, int CveMinutaDesarrollada, int CveMenuPlatilloDesarrollado, Nullable<int> CveIngrediente, Nullable<int> CveCatIngredienteSustitucion, Nullable<short> CveCatRegimenAlimenticio, Nullable<int> CveCatPlatillo, Nullable<int> CveHorarioAlimentacion, Nullable<short> CveCatTiempoAlimentacion, Nullable<int> CveMenu, Nullable<decimal> CantidadIngredienteOriginal, Nullable<decimal> CantidadIngredienteSustituido, Nullable<int> Asistentes, string HoraProgramada, string ClasificacionReporteMinuta, Nullable<int> ContadorCicloMinutas)
        {
            this.iCveMinutaDesarrollada_Detalle = CveMinutaDesarrollada_Detalle;
            this.cCveNumeroUnidad = CveNumeroUnidad;
            this.cCveDelegacion = CveDelegacion;
            this.cCveEsquema = CveEsquema;
            this.cCveLocalidad = CveLocalidad;
            this.iCveMinutaDesarrollada = CveMinutaDesarrollada;
            this.iCveMenuPlatilloDesarrollado = CveMenuPlatilloDesarrollado;
            this.iCveIngrediente = CveIngrediente;
            this.iCveCatIngredienteSustitucion = CveCatIngredienteSustitucion;
            this.iCveCatRegimenAlimenticio = CveCatRegimenAlimenticio;
            this.iCveCatPlatillo = CveCatPlatillo;
            this.iCveHorarioAlimentacion = CveHorarioAlimentacion;
            this.iCveCatTiempoAlimentacion = CveCatTiempoAlimentacion;
            this.iCveMenu = CveMenu;
            this.fCantidadIngredienteOriginal = CantidadIngredienteOriginal;
            this.fCantidadIngredienteSustituido = CantidadIngredienteSustituido;
            this.iAsistentes = Asistentes;
            this.cHoraProgramada = HoraProgramada;
            this.cClasificacionReporteMinuta = ClasificacionReporteMinuta;
            this.iContadorCicloMinutas = ContadorCicloMinutas;
        }

        /// <summary>
        /// Copies the twenty row values. BaseDto's bEjecutado and sMensaje are not among them, so
        /// the new instance starts with false and "" whatever the source held.
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDto(Pca_MinutaDesarrollada_DetalleDto dto)
        {
            this.iCveMinutaDesarrollada_Detalle = dto.iCveMinutaDesarrollada_Detalle;
            this.cCveNumeroUnidad = dto.cCveNumeroUnidad;
            this.cCveDelegacion = dto.cCveDelegacion;
            this.cCveEsquema = dto.cCveEsquema;
            this.cCveLocalidad = dto.cCveLocalidad;
            this.iCveMinutaDesarrollada = dto.iCveMinutaDesarrollada;
            this.iCveMenuPlatilloDesarrollado = dto.iCveMenuPlatilloDesarrollado;
            this.iCveIngrediente = dto.iCveIngrediente;
            this.iCveCatIngredienteSustitucion = dto.iCveCatIngredienteSustitucion;
            this.iCveCatRegimenAlimenticio = dto.iCveCatRegimenAlimenticio;
            this.iCveCatPlatillo = dto.iCveCatPlatillo;
            this.iCveHorarioAlimentacion = dto.iCveHorarioAlimentacion;
            this.iCveCatTiempoAlimentacion = dto.iCveCatTiempoAlimentacion;
            this.iCveMenu = dto.iCveMenu;
            this.fCantidadIngredienteOriginal = dto.fCantidadIngredienteOriginal;
            this.fCantidadIngredienteSustituido = dto.fCantidadIngredienteSustituido;
            this.iAsistentes = dto.iAsistentes;
            this.cHoraProgramada = dto.cHoraProgramada;
            this.cClasificacionReporteMinuta = dto.cClasificacionReporteMinuta;
            this.iContadorCicloMinutas = dto.iContadorCicloMinutas;
        }

        /// <summary>
        /// None of the backing fields has an initializer. Before a constructor or setter assigns
        /// them, strings and nullable keys read as null and int keys read as 0.
        /// </summary>
        private int icveMinutaDesarrollada_Detalle;
        public int iCveMinutaDesarrollada_Detalle
        {
            get { return icveMinutaDesarrollada_Detalle; }
            set { icveMinutaDesarrollada_Detalle = value; }
        }
        private string ccveNumeroUnidad;
        public string cCveNumeroUnidad
        {
            get { return ccveNumeroUnidad; }
            set { ccveNumeroUnidad = value; }
        }
        private string ccveDelegacion;
        public string cCveDelegacion
        {
            get { return ccveDelegacion; }
            set { ccveDelegacion = value; }
        }
        private string ccveEsquema;
        public string cCveEsquema
        {
            get { return ccveEsquema; }
            set { ccveEsquema = value; }
        }
        private string ccveLocalidad;
        public string cCveLocalidad
        {
            get { return ccveLocalidad; }
            set { ccveLocalidad = value; }
        }
        private int icveMinutaDesarrollada;
        public int iCveMinutaDesarrollada
        {
            get { return icveMinutaDesarrollada; }
            set { icveMinutaDesarrollada = value; }
        }
        private int icveMenuPlatilloDesarrollado;
        public int iCveMenuPlatilloDesarrollado
        {
            get { return icveMenuPlatilloDesarrollado; }
            set { icveMenuPlatilloDesarrollado = value; }
        }
        /// <summary>
        /// A null key here means the row has no value for it. ToString writes such a key as an
        /// empty entry rather than failing.
        /// </summary>
        private Nullable<int> icveIngrediente;
        public Nullable<int> iCveIngrediente
        {
            get { return icveIngrediente; }
            set { icveIngrediente = value; }
        }
        private Nullable<int> icveCatIngredienteSustitucion;
        public Nullable<int> iCveCatIngredienteSustitucion
        {
            get { return icveCatIngredienteSustitucion; }
            set { icveCatIngredienteSustitucion = value; }
        }
        private Nullable<short> icveCatRegimenAlimenticio;
        public Nullable<short> iCveCatRegimenAlimenticio
        {
            get { return icveCatRegimenAlimenticio; }
            set { icveCatRegimenAlimenticio = value; }
        }
        private Nullable<int> icveCatPlatillo;
        public Nullable<int> iCveCatPlatillo
        {
            get { return icveCatPlatillo; }
            set { icveCatPlatillo = value; }
        }
        private Nullable<int> icveHorarioAlimentacion;
        public Nullable<int> iCveHorarioAlimentacion
        {
            get { return icveHorarioAlimentacion; }
            set { icveHorarioAlimentacion = value; }
        }
        private Nullable<short> icveCatTiempoAlimentacion;
        public Nullable<short> iCveCatTiempoAlimentacion
        {
            get { return icveCatTiempoAlimentacion; }
            set { icveCatTiempoAlimentacion = value; }
        }
        private Nullable<int> icveMenu;
        public Nullable<int> iCveMenu
        {
            get { return icveMenu; }
            set { icveMenu = value; }
        }
        /// <summary>
        /// Quantities are nullable decimals, so an absent quantity stays distinct from an explicit
        /// 0.
        /// </summary>
        private Nullable<decimal> fcantidadIngredienteOriginal;
        public Nullable<decimal> fCantidadIngredienteOriginal
        {
            get { return fcantidadIngredienteOriginal; }
            set { fcantidadIngredienteOriginal = value; }
        }
        private Nullable<decimal> fcantidadIngredienteSustituido;
        public Nullable<decimal> fCantidadIngredienteSustituido
        {
            get { return fcantidadIngredienteSustituido; }
            set { fcantidadIngredienteSustituido = value; }
        }
        private Nullable<int> iasistentes;
        public Nullable<int> iAsistentes
        {
            get { return iasistentes; }
            set { iasistentes = value; }
        }
        private string choraProgramada;
        public string cHoraProgramada
        {
            get { return choraProgramada; }
            set { choraProgramada = value; }
        }
        private string cclasificacionReporteMinuta;
        public string cClasificacionReporteMinuta
        {
            get { return cclasificacionReporteMinuta; }
            set { cclasificacionReporteMinuta = value; }
        }
        private Nullable<int> icontadorCicloMinutas;
        public Nullable<int> iContadorCicloMinutas
        {
            get { return icontadorCicloMinutas; }
            set { icontadorCicloMinutas = value; }
        }

        /// <summary>
        /// BaseDto contributes the full type name followed directly by "False|" or "True|". Twenty
        /// more "|"-terminated entries follow, so the text holds twenty-one separators unless a
        /// string value contains "|". For a fresh instance the first entries after the base text
        /// are "0|||||0|0|", and the thirteen remaining entries are all empty.
        /// </summary>
        public override string ToString()
        {
            string msg = "";
            msg += base.ToString();
            msg += this.iCveMinutaDesarrollada_Detalle.ToString() + "|";
            msg += this.cCveNumeroUnidad + "|";
            msg += this.cCveDelegacion + "|";
            msg += this.cCveEsquema + "|";
            msg += this.cCveLocalidad + "|";
            msg += this.iCveMinutaDesarrollada.ToString() + "|";
            msg += this.iCveMenuPlatilloDesarrollado.ToString() + "|";
            // Calling ToString on a nullable without a value returns an empty string, not an
            // exception. A null key adds only its "|".
            msg += this.iCveIngrediente.ToString() + "|";
            msg += this.iCveCatIngredienteSustitucion.ToString() + "|";
            msg += this.iCveCatRegimenAlimenticio.ToString() + "|";
            msg += this.iCveCatPlatillo.ToString() + "|";
            msg += this.iCveHorarioAlimentacion.ToString() + "|";
            msg += this.iCveCatTiempoAlimentacion.ToString() + "|";
            msg += this.iCveMenu.ToString() + "|";
            // Decimal values are formatted with the current culture, so the decimal separator
            // follows the thread's culture settings.
            msg += this.fCantidadIngredienteOriginal.ToString() + "|";
            msg += this.fCantidadIngredienteSustituido.ToString() + "|";
            msg += this.iAsistentes.ToString() + "|";
            // A null string concatenated with "|" yields just "|".
            msg += this.cHoraProgramada + "|";
            msg += this.cClasificacionReporteMinuta + "|";
            msg += this.iContadorCicloMinutas.ToString() + "|";
            return msg;
        }
    }
}
