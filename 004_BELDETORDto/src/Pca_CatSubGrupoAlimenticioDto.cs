/*
 * Holds a food subgroup row: its own int key, the short key of its parent food group, a
 * description and a deleted flag. It also holds an optional reference to that group. ToString
 * writes the four scalar values.
 */
namespace BELDETOR.Dto
{
    public class Pca_CatSubGrupoAlimenticioDto : AbstractDto
    {
        #region "Atributos Generados"

        public int iCveCatSubGrupoAlimenticio { get; set; }
        /// <summary>
        /// Declared short to match Pca_CatGrupoAlimenticioDto's key type. It is not synchronized
        /// with the reference below.
        /// </summary>
        public short iCveCatGrupoAlimenticio { get; set; }
        public string cDescripcion { get; set; }
        public bool bEliminado { get; set; }



        public Pca_CatGrupoAlimenticioDto Pca_CatGrupoAlimenticioDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_CatSubGrupoAlimenticioDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// For example, keys 5 and 3, "Citricos" and false give the base text then
        /// "5|3|Citricos|False|".
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveCatSubGrupoAlimenticio.ToString() + "|";
            resul += this.iCveCatGrupoAlimenticio.ToString() + "|";
            resul += this.cDescripcion + "|";
            resul += this.bEliminado.ToString() + "|";
            return resul;
        }
    }
}
