/*
 * Links a developed-menu detail to a fruit with a decimal proportion, scoped by four string
 * location keys. It also has a send flag and optional references to the detail and fruit records.
 * ToString writes every scalar field, pipe-delimited, after the AbstractDto text.
 */
namespace BELDETOR.Dto
{
    public class Pca_ControlFrutasMinutaDesarrolladaDto : AbstractDto
    {
        #region "Atributos Generados"

        public int iCveControlFrutasMinutaDesarrollada { get; set; }
        /// <summary>
        /// The four location keys are plain strings and default to null, which ToString renders as
        /// empty.
        /// </summary>
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        public int iCveMinutaDesarrollada_Detalle { get; set; }
        public int iCveCatFrutas { get; set; }
        /// <summary>
        /// Stored as given; nothing here limits the range.
        /// </summary>
        public decimal dProporcion { get; set; }
        public bool bEnviar { get; set; }


        /// <summary>
        /// These references are independent of iCveMinutaDesarrollada_Detalle and iCveCatFrutas,
        /// and both are null on a new instance.
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDto Pca_MinutaDesarrollada_DetalleDto { get; set; }

        public Pca_CatFrutasDto Pca_CatFrutasDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_ControlFrutasMinutaDesarrolladaDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// dProporcion follows the current culture, so 0.5 may print as "0,5". For example, key 9
        /// with null location keys begins "9|||||" after the base text.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveControlFrutasMinutaDesarrollada.ToString() + "|";
            resul += this.CveNumeroUnidad + "|";
            resul += this.CveDelegacion + "|";
            resul += this.CveEsquema + "|";
            resul += this.CveLocalidad + "|";
            resul += this.iCveMinutaDesarrollada_Detalle.ToString() + "|";
            resul += this.iCveCatFrutas.ToString() + "|";
            resul += this.dProporcion.ToString() + "|";
            resul += this.bEnviar.ToString() + "|";
            return resul;
        }
    }
}
