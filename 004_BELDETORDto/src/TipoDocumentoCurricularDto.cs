/*
 * Pairs a short document-type key with its description as an AbstractDto. It has a full
 * constructor, a copy constructor, pass-through properties and a ToString that ends each value
 * with "|".
 */
using BELDETOR.Dto;

namespace BELDETOR.Dto
{
    public class TipoDocumentoCurricularDto : AbstractDto
    {
        short icveTipoDocumento = 0;
        string sdescripcion = "";

        public TipoDocumentoCurricularDto() { }

        /// <summary>
        /// There is no validation: any short, including 0 or a negative value, and a null
        /// description are stored as given.
        /// </summary>
        public TipoDocumentoCurricularDto(short icveTipoDocumento, string sdescripcion)
        {
            this.icveTipoDocumento = icveTipoDocumento;
            this.sdescripcion = sdescripcion;

        }

        public TipoDocumentoCurricularDto(TipoDocumentoCurricularDto dto)
        {
            this.icveTipoDocumento = dto.icveTipoDocumento;
            this.sdescripcion = dto.sdescripcion;

        }

        public short iCveTipoDocumento
        {
            set { icveTipoDocumento = value; }
            get { return icveTipoDocumento; }
        }

        public string sDescripcion
        {
            set { sdescripcion = value; }
            get { return sdescripcion; }
        }

        /// <summary>
        /// For example, key 3 and description "A" give base + "3|A|".
        /// </summary>
        public override string ToString()
        {
            string S = "";
            S += base.ToString();
            S += this.iCveTipoDocumento + "|";
            S += this.sDescripcion + "|";

            return S;
        }
    }
}
