/*
 * Represents one line of a developed menu. For a given unit and location, it ties the parent menu
 * and a menu-dish row to an ingredient, its optional substitution, a regime, a dish, a schedule, a
 * meal time and a menu. It also carries original and substituted quantities, an attendee count, a
 * scheduled hour and a report classification. The constructor creates an empty instance of every
 * single-valued related DTO, while the key properties stay independent values. ToString writes
 * each scalar field in declaration order, pipe-terminated.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_MinutaDesarrollada_DetalleDto : AbstractDto
    {
        public int iCveMinutaDesarrollada_Detalle { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        /// <summary>
        /// This is an int, while the parent's key is Int64, so a parent key has to be converted
        /// when it is copied in.
        /// </summary>
        public int iCveMinutaDesarrollada { get; set; }
        public int iCveMenuPlatilloDesarrollado { get; set; }
        /// <summary>
        /// Nullable foreign keys. Each can be null no matter what the related object created in the
        /// constructor holds, because nothing here reads or sets one from the other.
        /// </summary>
        public int? iCveIngrediente { get; set; }
        public int? iCveCatIngredienteSustitucion { get; set; }
        public short? iCveCatRegimenAlimenticio { get; set; }
        public int? iCveCatPlatillo { get; set; }
        public int? iCveHorarioAlimentacion { get; set; }
        public short? iCveCatTiempoAlimentacion { get; set; }
        public int? iCveMenu { get; set; }
        /// <summary>
        /// Either quantity may be null and then prints as an empty segment in ToString; non-null
        /// decimals use the current culture's separator.
        /// </summary>
        public decimal? dCantidadIngredienteOriginal { get; set; }
        public decimal? dCantidadIngredienteSustituido { get; set; }
        public int? iAsistentes { get; set; }
        /// <summary>
        /// The hour is kept as free text, not a time type, so no format is enforced here.
        /// </summary>
        public string cHoraProgramada { get; set; }
        public string cClasificacionReporteMinuta { get; set; }
        public bool bEnviar { get; set; }

        //Foraneas
        public Pca_MinutaDesarrolladaDto Pca_MinutaDesarrolladaDto { get; set; }
        public Pca_MenuPlatilloDesarrolladoDto Pca_MenuPlatilloDesarrollado { get; set; }
        public Pca_IngredienteDto Pca_IngredienteDto { get; set; }
        public Pca_CatIngredienteSustitucionDto Pca_CatIngredienteSustitucionDto { get; set; }
        public Pca_CatRegimenAlimenticioDto Pca_CatRegimenAlimenticioDto { get; set; }
        public Pca_CatPlatilloDto Pca_CatPlatilloDto { get; set; }
        public Pca_HorarioAlimentacionDto Pca_HorarioAlimentacionDto { get; set; }
        public Pca_CatTiempoAlimentacionDto Pca_CatTiempoAlimentacionDto { get; set; }
        public Pca_MenuDto Pca_MenuDto { get; set; }
        public List<Pca_ControlFrutasMinutaDesarrolladaDto> Lista_Pca_ControlFrutasMinutaDesarrolladaDto { get; set; }

        /// <summary>
        /// Construction allocates the related objects, so a caller can assign new
        /// Pca_MinutaDesarrollada_DetalleDto().Pca_IngredienteDto.cDescripcion straight away. The
        /// list property stays null until it is set.
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDto()
        {
            // Pca_MinutaDesarrolladaDto's constructor is empty, so creating it here does not loop
            // back into building another detail row.
            Pca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto();
            Pca_MenuPlatilloDesarrollado = new Pca_MenuPlatilloDesarrolladoDto();
            // Pca_IngredienteDto, Pca_CatPlatilloDto and Pca_MenuDto also have empty constructors,
            // so each of these allocations stops at one level.
            Pca_IngredienteDto = new Pca_IngredienteDto();
            Pca_CatIngredienteSustitucionDto = new Pca_CatIngredienteSustitucionDto();
            Pca_CatRegimenAlimenticioDto = new Pca_CatRegimenAlimenticioDto();
            Pca_CatPlatilloDto = new Pca_CatPlatilloDto();
            Pca_HorarioAlimentacionDto = new Pca_HorarioAlimentacionDto();
            Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto();
            Pca_MenuDto = new Pca_MenuDto();
        }

        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            // Nested objects are left out of the text. Only this row's own fields appear, so two
            // rows with equal scalars print the same whatever their related objects hold.
            cadena = cadena + this.iCveMinutaDesarrollada_Detalle.ToString() + "|";
            cadena = cadena + this.CveNumeroUnidad + "|";
            cadena = cadena + this.CveDelegacion + "|";
            cadena = cadena + this.CveEsquema + "|";
            cadena = cadena + this.CveLocalidad + "|";
            cadena = cadena + this.iCveMinutaDesarrollada.ToString() + "|";
            cadena = cadena + this.iCveMenuPlatilloDesarrollado.ToString() + "|";
            cadena = cadena + this.iCveIngrediente.ToString() + "|";
            cadena = cadena + this.iCveCatIngredienteSustitucion.ToString() + "|";
            cadena = cadena + this.iCveCatRegimenAlimenticio.ToString() + "|";
            cadena = cadena + this.iCveCatPlatillo.ToString() + "|";
            cadena = cadena + this.iCveHorarioAlimentacion.ToString() + "|";
            cadena = cadena + this.iCveCatTiempoAlimentacion.ToString() + "|";
            cadena = cadena + this.iCveMenu.ToString() + "|";
            // Original 1.5, substituted null and 40 attendees give "1.5||40|" where the culture
            // uses a dot separator.
            cadena = cadena + this.dCantidadIngredienteOriginal.ToString() + "|";
            cadena = cadena + this.dCantidadIngredienteSustituido.ToString() + "|";
            cadena = cadena + this.iAsistentes.ToString() + "|";
            cadena = cadena + this.cHoraProgramada + "|";
            cadena = cadena + this.cClasificacionReporteMinuta + "|";
            cadena = cadena + this.bEnviar.ToString() + "|";
            return cadena;
        }
    }
}
