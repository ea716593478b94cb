/*
 * Extends DocumentoDto with two strings, sCURPNino and sDescGpoDocumento, and appends them after
 * the inherited text in ToString. Both start as empty strings.
 */
namespace BELDETOR.Dto.Inscripcion
{
    

    public class DocumentoExtendedDto : DocumentoDto
    {
        private string scurpNino = "";
        private string sdescgpodocumento = "";


        public DocumentoExtendedDto() { }

        /// <summary>
        /// The base parameterless constructor runs first; this body copies the two new fields
        /// directly, then assigns sCveDocumento, sCveGrupoDocumento and sDescripcion through the
        /// inherited property setters.
        /// </summary>
        public DocumentoExtendedDto(DocumentoExtendedDto dto)
        {
            this.scurpNino = dto.scurpNino;
            this.sdescgpodocumento = dto.sdescgpodocumento;

            this.sCveDocumento = dto.sCveDocumento;
            this.sCveGrupoDocumento = dto.sCveGrupoDocumento;
            this.sDescripcion = dto.sDescripcion;
        }
        public string sCURPNino
        {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }
        }

        public string sDescGpoDocumento
        {
            get { return this.sdescgpodocumento; }
            set { this.sdescgpodocumento = value; }
        }

        public override string ToString()
        {
            string str = "";
            str += base.ToString();
            str = str + this.sCURPNino + "|";
            return (str + this.sDescGpoDocumento + "|");
        }

    }
}
