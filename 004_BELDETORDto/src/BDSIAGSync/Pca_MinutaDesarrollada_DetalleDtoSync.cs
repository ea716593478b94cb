/*
 * Holds one detail row of nineteen values on top of BaseDto. It has two int keys,
 * iCveMinutaDesarrollada_Detalle and iCveMinutaDesarrollada, plus iCveMenuPlatilloDesarrollado,
 * four location-style strings, nullable ints, Int16s and decimals, and two free-text strings. It
 * can be made empty, from all nineteen values in declaration order, or as a copy of another
 * instance. ToString joins every value with "|" after the base class's text, printing an empty
 * slot for each null. The class does no validation or computation of its own.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable]
    public class Pca_MinutaDesarrollada_DetalleDtoSync : BaseDto
    {
        #region "Propiedades"
        /// <summary>
        /// This is a non-nullable int like iCveMinutaDesarrollada and iCveMenuPlatilloDesarrollado
        /// below. An empty-constructed instance holds 0 in each of them.
        /// </summary>
        public int iCveMinutaDesarrollada_Detalle { get; set; }
        
        public string sCveNumeroUnidad { get; set; }
        
        public string sCveDelegacion { get; set; }
        
        public string sCveEsquema { get; set; }
        
        public string sCveLocalidad { get; set; }
        
        public int iCveMinutaDesarrollada { get; set; }
        
        public int iCveMenuPlatilloDesarrollado { get; set; }
        
        /// <summary>
        /// Every field from here through iAsistentes is nullable. A null value is kept as null and
        /// is not converted to 0.
        /// </summary>
        public int? iCveIngrediente { get; set; }
        
        public int? iCveCatIngredienteSustitucion { get; set; }
        
        /// <summary>
        /// This field is an Int16? rather than an int?, as is siCveCatTiempoAlimentacion. An int
        /// argument needs an explicit cast to short before it can be assigned here.
        /// </summary>
        public Int16? siCveCatRegimenAlimenticio { get; set; }
        
        public int? iCveCatPlatillo { get; set; }
        
        public int? iCveHorarioAlimentacion { get; set; }
        
        public Int16? siCveCatTiempoAlimentacion { get; set; }
        
        public int? iCveMenu { get; set; }
        
        /// <summary>
        /// The two ingredient quantities are nullable decimals. They are kept side by side, and
        /// nothing in this class relates one to the other.
        /// </summary>
        public decimal? nCantidadIngredienteOriginal { get; set; }
        
        public decimal? nCantidadIngredienteSustituido { get; set; }
        
        public int? iAsistentes { get; set; }
        
        /// <summary>
        /// sHoraProgramada is plain text, not a time type. The class neither parses nor checks its
        /// format, so any string or null is stored as is.
        /// </summary>
        public string sHoraProgramada { get; set; }
        
        public string sClasificacionReporteMinuta { get; set; }
        #endregion
        #region "Constructores"
        public Pca_MinutaDesarrollada_DetalleDtoSync() : base ()
        {
        }

        /// <summary>
        /// The nineteen parameters map in order onto the properties. Several neighbouring
        /// parameters share a type, such as the int? pair CveIngrediente and
        /// CveCatIngredienteSustitucion or the two decimal? quantities. Swapping them still
        /// compiles, so keep the order intact when editing callers.
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDtoSync(int CveMinutaDesarrollada_Detalle, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, int CveMinutaDesarrollada, int CveMenuPlatilloDesarrollado, int? CveIngrediente, int? CveCatIngredienteSustitucion, Int16? CveCatRegimenAlimenticio, int? CveCatPlatillo, int? CveHorarioAlimentacion, Int16? CveCatTiempoAlimentacion, int? CveMenu, decimal? CantidadIngredienteOriginal, decimal? CantidadIngredienteSustituido, int? Asistentes, string HoraProgramada, string ClasificacionReporteMinuta)
        {
            this.iCveMinutaDesarrollada_Detalle = CveMinutaDesarrollada_Detalle;
            this.sCveNumeroUnidad = CveNumeroUnidad;
            this.sCveDelegacion = CveDelegacion;
            this.sCveEsquema = CveEsquema;
            this.sCveLocalidad = CveLocalidad;
            this.iCveMinutaDesarrollada = CveMinutaDesarrollada;
            this.iCveMenuPlatilloDesarrollado = CveMenuPlatilloDesarrollado;
            this.iCveIngrediente = CveIngrediente;
            this.iCveCatIngredienteSustitucion = CveCatIngredienteSustitucion;
            this.siCveCatRegimenAlimenticio = CveCatRegimenAlimenticio;
            this.iCveCatPlatillo = CveCatPlatillo;
            this.iCveHorarioAlimentacion = CveHorarioAlimentacion;
            this.siCveCatTiempoAlimentacion = CveCatTiempoAlimentacion;
            this.iCveMenu = CveMenu;
            this.nCantidadIngredienteOriginal = CantidadIngredienteOriginal;
            this.nCantidadIngredienteSustituido = CantidadIngredienteSustituido;
            this.iAsistentes = Asistentes;
            this.sHoraProgramada = HoraProgramada;
            this.sClasificacionReporteMinuta = ClasificacionReporteMinuta;
        }

        /// <summary>
        /// Copies each field. All values are value types or strings, so the new instance shares no
        /// mutable state with dto. A null dto throws NullReferenceException.
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDtoSync(Pca_MinutaDesarrollada_DetalleDtoSync dto)
        {
            this.iCveMinutaDesarrollada_Detalle = dto.iCveMinutaDesarrollada_Detalle;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveEsquema = dto.sCveEsquema;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.iCveMinutaDesarrollada = dto.iCveMinutaDesarrollada;
            this.iCveMenuPlatilloDesarrollado = dto.iCveMenuPlatilloDesarrollado;
            this.iCveIngrediente = dto.iCveIngrediente;
            this.iCveCatIngredienteSustitucion = dto.iCveCatIngredienteSustitucion;
            this.siCveCatRegimenAlimenticio = dto.siCveCatRegimenAlimenticio;
            this.iCveCatPlatillo = dto.iCveCatPlatillo;
            this.iCveHorarioAlimentacion = dto.iCveHorarioAlimentacion;
            this.siCveCatTiempoAlimentacion = dto.siCveCatTiempoAlimentacion;
            this.iCveMenu = dto.iCveMenu;
            this.nCantidadIngredienteOriginal = dto.nCantidadIngredienteOriginal;
            this.nCantidadIngredienteSustituido = dto.nCantidadIngredienteSustituido;
            this.iAsistentes = dto.iAsistentes;
            this.sHoraProgramada = dto.sHoraProgramada;
            this.sClasificacionReporteMinuta = dto.sClasificacionReporteMinuta;
        }
        #endregion
        #region "Metodos"
        /// <summary>
        /// Appends all nineteen values, each followed by "|", so the output has nineteen separators
        /// after the base text. A field position can be found by counting pipes as long as no
        /// string value itself contains "|".
        /// </summary>
        public override string ToString()
        {
            string sMensaje = "";
            sMensaje += base.ToString();
            sMensaje = sMensaje + this.iCveMinutaDesarrollada_Detalle.ToString() + "|";
            sMensaje = sMensaje + this.sCveNumeroUnidad + "|";
            sMensaje = sMensaje + this.sCveDelegacion + "|";
            sMensaje = sMensaje + this.sCveEsquema + "|";
            sMensaje = sMensaje + this.sCveLocalidad + "|";
            sMensaje = sMensaje + this.iCveMinutaDesarrollada.ToString() + "|";
            sMensaje = sMensaje + this.iCveMenuPlatilloDesarrollado.ToString() + "|";
            // Null nullable numbers print as empty text. For example, iCveIngrediente null and
            // iCveCatIngredienteSustitucion 12 give "|12|".
            sMensaje = sMensaje + this.iCveIngrediente.ToString() + "|";
            sMensaje = sMensaje + this.iCveCatIngredienteSustitucion.ToString() + "|";
            sMensaje = sMensaje + this.siCveCatRegimenAlimenticio.ToString() + "|";
            sMensaje = sMensaje + this.iCveCatPlatillo.ToString() + "|";
            sMensaje = sMensaje + this.iCveHorarioAlimentacion.ToString() + "|";
            sMensaje = sMensaje + this.siCveCatTiempoAlimentacion.ToString() + "|";
            sMensaje = sMensaje + this.iCveMenu.ToString() + "|";
            // Decimal.ToString uses the current culture's decimal separator and keeps the stored
            // scale. For example, 2.50m prints as "2.50" under an invariant-style culture and as
            // "2,50" where the comma is the separator.
            sMensaje = sMensaje + this.nCantidadIngredienteOriginal.ToString() + "|";
            sMensaje = sMensaje + this.nCantidadIngredienteSustituido.ToString() + "|";
            sMensaje = sMensaje + this.iAsistentes.ToString() + "|";
            // A null string concatenates as empty, so missing text leaves an empty slot rather
            // than the word null.
            sMensaje = sMensaje + this.sHoraProgramada + "|";
            sMensaje = sMensaje + this.sClasificacionReporteMinuta + "|";
            return sMensaje;
        }
        #endregion
    }
}
