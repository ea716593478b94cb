using System.Collections.Generic;

namespace BELDETOR.Dto
{
    /// <summary>
    /// One line of a menu sheet: an ingredient within a dish of a menu, at a meal time, with its
    /// original and substituted quantities and the attendance count.
    /// </summary>
    public class Pca_MinutaDesarrollada_DetalleDto : AbstractDto
    {
        public int iCveMinutaDesarrollada_Detalle { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        /// <summary>
        /// This is an int while Pca_MinutaDesarrolladaDto.iCveMinutaDesarrollada is Int64. Keys
        /// above Int32.MaxValue cannot be stored here without an explicit narrowing.
        /// </summary>
        public int iCveMinutaDesarrollada { get; set; }
        public int iCveMenuPlatilloDesarrollado { get; set; }
        public int? iCveIngrediente { get; set; }
        public int? iCveCatIngredienteSustitucion { get; set; }
        public short? iCveCatRegimenAlimenticio { get; set; }
        public int? iCveCatPlatillo { get; set; }
        public int? iCveHorarioAlimentacion { get; set; }
        public short? iCveCatTiempoAlimentacion { get; set; }
        public int? iCveMenu { get; set; }
        public decimal? dCantidadIngredienteOriginal { get; set; }
        public decimal? dCantidadIngredienteSustituido { get; set; }
        public int? iAsistentes { get; set; }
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
        /// <summary>
        /// The fruit-control list is not created in the constructor and starts as null.
        /// </summary>
        public List<Pca_ControlFrutasMinutaDesarrolladaDto> Lista_Pca_ControlFrutasMinutaDesarrolladaDto { get; set; }

        /// <summary>
        /// Every single-object navigation property starts as an empty instance, so code can read
        /// nested fields without a null check. Those nested objects hold default keys of 0, which
        /// do not match the foreign-key values on this object.
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDto()
        {
            Pca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto();
            Pca_MenuPlatilloDesarrollado = new Pca_MenuPlatilloDesarrolladoDto();
            Pca_IngredienteDto = new Pca_IngredienteDto();
            Pca_CatIngredienteSustitucionDto = new Pca_CatIngredienteSustitucionDto();
            Pca_CatRegimenAlimenticioDto = new Pca_CatRegimenAlimenticioDto();
            Pca_CatPlatilloDto = new Pca_CatPlatilloDto();
            Pca_HorarioAlimentacionDto = new Pca_HorarioAlimentacionDto();
            Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto();
            Pca_MenuDto = new Pca_MenuDto();
        }

        /// <summary>
        /// Each nullable key or quantity prints as an empty field when null. Every field, including
        /// bEnviar, ends in "|".
        /// </summary>
        public override string ToString()
        {
            string gi = "";
            gi += base.ToString();
            gi = gi + this.iCveMinutaDesarrollada_Detalle.ToString() + "|";
            gi = gi + this.CveNumeroUnidad + "|";
            gi = gi + this.CveDelegacion + "|";
            gi = gi + this.CveEsquema + "|";
            gi = gi + this.CveLocalidad + "|";
            gi = gi + this.iCveMinutaDesarrollada.ToString() + "|";
            gi = gi + this.iCveMenuPlatilloDesarrollado.ToString() + "|";
            gi = gi + this.iCveIngrediente.ToString() + "|";
            gi = gi + this.iCveCatIngredienteSustitucion.ToString() + "|";
            gi = gi + this.iCveCatRegimenAlimenticio.ToString() + "|";
            gi = gi + this.iCveCatPlatillo.ToString() + "|";
            gi = gi + this.iCveHorarioAlimentacion.ToString() + "|";
            gi = gi + this.iCveCatTiempoAlimentacion.ToString() + "|";
            gi = gi + this.iCveMenu.ToString() + "|";
            gi = gi + this.dCantidadIngredienteOriginal.ToString() + "|";
            gi = gi + this.dCantidadIngredienteSustituido.ToString() + "|";
            gi = gi + this.iAsistentes.ToString() + "|";
            gi = gi + this.cHoraProgramada + "|";
            gi = gi + this.cClasificacionReporteMinuta + "|";
            gi = gi + this.bEnviar.ToString() + "|";
            return gi;
        }
    }
}
