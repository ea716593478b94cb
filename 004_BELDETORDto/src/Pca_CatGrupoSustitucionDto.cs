/*
 * Holds one substitution-group catalog row: a short key, a description and a deleted flag. It
 * carries a list of related substitution ingredients, and ToString writes the scalar values only.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatGrupoSustitucionDto : AbstractDto
    {
        #region "Atributos Generados"

        public short iCveCatGrupoSustitucion { get; set; }
        public string cDescripcion { get; set; }
        public bool bEliminado { get; set; }



        /// <summary>
        /// The list stays null until it is assigned, because the constructor leaves every property
        /// at its default.
        /// </summary>
        public List<Pca_CatIngredienteSustitucionDto> Lista_Pca_CatIngredienteSustitucionDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_CatGrupoSustitucionDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// For example, key 2, "Cereales" and true give the base text followed by
        /// "2|Cereales|True|".
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveCatGrupoSustitucion.ToString() + "|";
            resul += this.cDescripcion + "|";
            resul += this.bEliminado.ToString() + "|";
            return resul;
        }
    }
}
