/*
 * Carries one census record keyed by iCveCenso. It is identified by unit, delegation, scheme and
 * locality codes, tied to a rations summary through iCveConcentradoRaciones, and keeps its detail
 * rows in a list. ToString flattens the scalar fields into pipe-terminated text.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CensoDto : AbstractDto
    {
        public int iCveCenso { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        public int iCveConcentradoRaciones { get; set; }
        public bool bEditado { get; set; }
        public bool bEnviar { get; set; }
        //Foraneas
        public Pca_ConcentradoRacionesDto Pca_ConcentradoRacionesDto { get; set; }
        public List<Pca_Censo_DetalleDto> Lista_Pca_Censo_Detalle { get; set; }

        public Pca_CensoDto()
        {
        }

        public override string ToString()
        {
            string cadena = "";

            // Here the base text gets its own "|", so output starts with the base text and a
            // separator, then each field followed by "|". A null code string concatenates as empty
            // and leaves "||".
            cadena = base.ToString() + "|";
            cadena = cadena + iCveCenso.ToString() + "|";
            cadena = cadena + CveNumeroUnidad + "|";
            cadena = cadena + CveDelegacion + "|";
            cadena = cadena + CveEsquema + "|";
            cadena = cadena + CveLocalidad + "|";
            cadena = cadena + iCveConcentradoRaciones.ToString() + "|";
            cadena = cadena + bEditado.ToString() + "|";
            cadena = cadena + bEnviar.ToString() + "|";

            return cadena;
        }

    }
}
