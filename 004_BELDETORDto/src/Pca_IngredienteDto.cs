/*
 * Describes one ingredient: description, gram weight, nutrient values, correction factor, keys to
 * a subgroup, a unit of measure and an optional substitution catalog, and a deletion flag.
 * Navigation properties and lists point to the related subgroup, unit and substitution, and to the
 * menu detail, purchase order, portion and stock rows that use it. ToString serializes every
 * scalar field in declaration order, each followed by "|".
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_IngredienteDto : AbstractDto
    {
        public int iCveIngrediente { get; set; }
        public string cDescripcion { get; set; }
        public int iGramos { get; set; }
        public decimal dKilocalorias { get; set; }
        public decimal dProteinas { get; set; }
        public decimal dLipidos { get; set; }
        public decimal dHidratos { get; set; }
        public decimal dHierro { get; set; }
        public decimal dSodio { get; set; }
        public decimal dPotasio { get; set; }
        /// <summary>
        /// Stored as decimal, so a factor such as 1.15 keeps its exact decimal digits with no
        /// binary rounding.
        /// </summary>
        public decimal dFactorCorreccion { get; set; }
        public int iCveCatSubGrupoAlimenticio { get; set; }
        /// <summary>
        /// Declared short, so only values from -32768 to 32767 can be held.
        /// </summary>
        public short iCveCatUnidadMedida { get; set; }
        public string cClaveCBA { get; set; }
        /// <summary>
        /// Null when the ingredient has no substitution entry; ToString then writes an empty
        /// segment, as in "...|CBA01||False|".
        /// </summary>
        public int? iCveCatIngredienteSustitucion { get; set; }
        public bool bEliminado { get; set; }
        //Foraneas
        public Pca_CatSubGrupoAlimenticioDto Pca_CatSubGrupoAlimenticioDto { get; set; }
        public Pca_CatUnidadMedidaDto Pca_CatUnidadMedidaDto { get; set; }
        public Pca_CatIngredienteSustitucionDto Pca_CatIngredienteSustitucionDto { get; set; }
        public List<Pca_MinutaDesarrollada_DetalleDto> Lista_Pca_MinutaDesarrollada_DetalleDto { get; set; }
        public List<Pca_OrdenCompra_DetalleDto> Lista_Pca_OrdenCompra_DetalleDto { get; set; }
        public List<Pca_PorcionIngredienteDto> Lista_Pca_PorcionIngredienteDto { get; set; }
        public List<Pca_StockAlimentosDto> Lista_Pca_StockAlimentosDto { get; set; }


        public Pca_IngredienteDto()
        {
        }

        public override string ToString()
        {
            string cadena = "";
            // The base text is appended with no separator, so the first field follows it directly.
            cadena += base.ToString();
            cadena = cadena + this.iCveIngrediente.ToString() + "|";
            cadena = cadena + this.cDescripcion + "|";
            cadena = cadena + this.iGramos.ToString() + "|";
            // Decimals print with the current culture's separator, so 12.5 may appear as "12,5".
            cadena = cadena + this.dKilocalorias.ToString() + "|";
            cadena = cadena + this.dProteinas.ToString() + "|";
            cadena = cadena + this.dLipidos.ToString() + "|";
            cadena = cadena + this.dHidratos.ToString() + "|";
            cadena = cadena + this.dHierro.ToString() + "|";
            cadena = cadena + this.dSodio.ToString() + "|";
            cadena = cadena + this.dPotasio.ToString() + "|";
            cadena = cadena + this.dFactorCorreccion.ToString() + "|";
            cadena = cadena + this.iCveCatSubGrupoAlimenticio.ToString() + "|";
            cadena = cadena + this.iCveCatUnidadMedida.ToString() + "|";
            cadena = cadena + this.cClaveCBA + "|";
            cadena = cadena + this.iCveCatIngredienteSustitucion.ToString() + "|";
            cadena = cadena + this.bEliminado.ToString() + "|";
            return cadena;
        }
    }
}
