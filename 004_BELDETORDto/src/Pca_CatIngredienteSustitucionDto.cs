/*
 * Holds a substitution ingredient's catalog data: gram amount, nutrient values as decimals, a
 * correction factor, keys for unit, substitution group and food group, a text code and a deleted
 * flag. It also has object references to the related unit, substitution group and food group, and
 * lists of dependent ingredients, menu details and purchase-order details. ToString writes scalar
 * values in a pipe-delimited line after the AbstractDto text.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatIngredienteSustitucionDto : AbstractDto
    {
        #region "Atributos Generados"

        public int iCveCatIngredienteSustitucion { get; set; }
        public string cDescripcion { get; set; }
        public int iGramos { get; set; }
        public decimal dKilocalorias { get; set; }
        public decimal dProteinas { get; set; }
        public decimal dLipidos { get; set; }
        public decimal dHidratos { get; set; }
        public decimal dHierro { get; set; }
        public decimal dSodio { get; set; }
        public decimal dPotasio { get; set; }
        public decimal dFactorCorreccion { get; set; }
        /// <summary>
        /// The unit key is short while the two group keys are int; each must match the type of the
        /// related catalog's key property.
        /// </summary>
        public short iCveCatUnidadMedida { get; set; }
        public int iCveCatGrupoSustitucion { get; set; }
        /// <summary>
        /// This key and the Pca_CatGrupoAlimenticioDto reference are separate properties. Setting
        /// one does not update the other, so callers must keep them consistent.
        /// </summary>
        public int iCveGpoAlimenticio { get; set; }
        public string cClaveCBA { get; set; }
        public bool bEliminado { get; set; }


        /// <summary>
        /// These references and the lists below are null on a new instance because the constructor
        /// sets nothing.
        /// </summary>
        public Pca_CatUnidadMedidaDto Pca_CatUnidadMedidaDto { get; set; }

        public Pca_CatGrupoSustitucionDto Pca_CatGrupoSustitucionDto { get; set; }

        public Pca_CatGrupoAlimenticioDto Pca_CatGrupoAlimenticioDto { get; set; }

        public List<Pca_IngredienteDto> Lista_Pca_IngredienteDto { get; set; }

        public List<Pca_MinutaDesarrollada_DetalleDto> Lista_Pca_MinutaDesarrollada_DetalleDto { get; set; }

        public List<Pca_OrdenCompra_DetalleDto> Lista_Pca_OrdenCompra_DetalleDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_CatIngredienteSustitucionDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// Decimal values use the current culture's format, so 12.5 can print as "12,5". Null
        /// strings such as an unset cClaveCBA add nothing before their pipe.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveCatIngredienteSustitucion.ToString() + "|";
            resul += this.cDescripcion + "|";
            resul += this.iGramos.ToString() + "|";
            resul += this.dKilocalorias.ToString() + "|";
            resul += this.dLipidos.ToString() + "|";
            resul += this.dHidratos.ToString() + "|";
            resul += this.dHierro.ToString() + "|";
            resul += this.dSodio.ToString() + "|";
            resul += this.dPotasio.ToString() + "|";
            resul += this.dFactorCorreccion.ToString() + "|";
            resul += this.iCveCatUnidadMedida.ToString() + "|";
            resul += this.iCveCatGrupoSustitucion.ToString() + "|";
            resul += this.iCveGpoAlimenticio.ToString() + "|";
            resul += this.cClaveCBA + "|";
            resul += this.bEliminado.ToString() + "|";
            return resul;
        }
    }
}
