/*
 * Holds one food-group catalog row: a short key, a description and a deleted flag. It also carries
 * lists of related substitution ingredients, subgroups and ingredients. ToString writes only the
 * three scalar values.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatGrupoAlimenticioDto : AbstractDto
    {
        #region "Atributos Generados"

        public short iCveCatGrupoAlimenticio { get; set; }
        public string cDescripcion { get; set; }
        public bool bEliminado { get; set; }


        /// <summary>
        /// The empty constructor creates none of these lists, so each one is null until a caller
        /// assigns it. Code that adds to a list must create it first.
        /// </summary>
        public List<Pca_CatIngredienteSustitucionDto> Lista_Pca_CatIngredienteSustitucionDto { get; set; }

        public List<Pca_CatSubGrupoAlimenticioDto> Lista_Pca_CatSubGrupoAlimenticioDto { get; set; }

        public List<Pca_IngredienteDto> Lista_Pca_IngredienteDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_CatGrupoAlimenticioDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// bEliminado renders as "True" or "False". For example, key 3, "Frutas" and false give the
        /// base text then "3|Frutas|False|". The lists are not written.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveCatGrupoAlimenticio.ToString() + "|";
            resul += this.cDescripcion + "|";
            resul += this.bEliminado.ToString() + "|";
            return resul;
        }
    }
}
