/*
 * One census line: unit, delegation, scheme and locality codes, census and meal-schedule keys, an
 * attendance count and a send flag, with references to the parent census and schedule objects.
 */
using System;

namespace BELDETOR.Dto
{
    public class Pca_Censo_DetalleDto : AbstractDto
    {
        #region Properties
        public int iCveCensoDetalle { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        public int iCveCenso { get; set; }
        public int iCveHorarioAlimentacion { get; set; }
        public int iAsistencias { get; set; }
        public bool bEnviar { get; set; }
        #endregion

        #region Propiedades
        public Pca_CensoDto Pca_CensoDto { get; set; }
        public Pca_HorarioAlimentacionDto Pca_HorarioAlimentacion { get; set; }
        #endregion

        #region Constructores
        public Pca_Censo_DetalleDto()
        {
        }
        #endregion

        #region Metodos
        public override String ToString()
        {
            String salida = "";
            // Uses '=' and adds a '|', so, unlike classes that append the base text with '+=', the
            // output has a separator right after the base text. For example, base text 'B' and key
            // 5 start the result as 'B|5|'.
            salida = base.ToString() + "|";
            salida += iCveCensoDetalle.ToString() + "|";
            salida += CveNumeroUnidad + "|";
            salida += CveDelegacion + "|";
            salida += CveEsquema + "|";
            salida += CveLocalidad + "|";
            salida += iCveCenso.ToString() + "|";
            salida += iCveHorarioAlimentacion.ToString() + "|";
            salida += iAsistencias.ToString() + "|";
            salida += bEnviar.ToString() + "|";
            return salida;
        }
        #endregion
    }
}
