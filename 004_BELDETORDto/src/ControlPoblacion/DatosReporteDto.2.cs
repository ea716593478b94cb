/*
 * Carries the header data of a report: unit, delegation, unit type key, director, nursery name and
 * document type key, all strings that default to "". It derives directly from AbstractDto, offers
 * a copy constructor, and its ToString appends the six values after the base text, each closed by
 * '|'.
 */
using BELDETOR.Dto;

namespace BELDETOR.Dto.ControlPoblacion
{
    public class DatosReporteDto : AbstractDto
    {
        private string sunidad = "";
        private string sdelegacion = "";
        private string scvetipounidad = "";
        private string sdirectora = "";
        private string sguarderia = "";
        private string scvetipodocumento = "";

        public DatosReporteDto() { }

        /// <summary>
        /// Only the six local fields are copied from dto; the base part is built by AbstractDto's
        /// parameterless constructor.
        /// </summary>
        public DatosReporteDto(DatosReporteDto dto)
        {
            this.sunidad = dto.sunidad;
            this.sdelegacion = dto.sdelegacion;
            this.scvetipounidad = dto.scvetipounidad;
            this.sdirectora = dto.sdirectora;
            this.sguarderia = dto.sguarderia;
            this.scvetipodocumento = dto.scvetipodocumento;
        }

        public string sUnidad { get { return sunidad; } set { sunidad = value; } }
        public string sDelegacion { get { return sdelegacion; } set { sdelegacion = value; } }
        public string sCveTipoUnidad { get { return scvetipounidad; } set { scvetipounidad = value; } }
        public string sDirectora { get { return sdirectora; } set { sdirectora = value; } }
        public string sGuarderia { get { return sguarderia; } set { sguarderia = value; } }
        public string sCveTipoDocumento { get { return scvetipodocumento; } set { scvetipodocumento = value; } }

        /// <summary>
        /// With defaults the appended part is six bare pipes, "||||||". A null property appends
        /// just its '|', because string concatenation treats null as empty.
        /// </summary>
        public override string ToString()
        {
            string sTxt = "";
            sTxt += base.ToString();
            sTxt += this.sUnidad + "|";
            sTxt += this.sDelegacion + "|";
            sTxt += this.sCveTipoUnidad + "|";
            sTxt += this.sDirectora + "|";
            sTxt += this.sGuarderia + "|";
            sTxt += this.sCveTipoDocumento + "|";
            return sTxt;
        }

    }
}
