/*
 * Adds a child CURP and a document group description to DocumentoDto, both starting as empty
 * strings. The copy constructor does not chain to a base copy constructor. It copies the two added
 * fields, then sets sCveDocumento, sCveGrupoDocumento and sDescripcion through their inherited
 * properties. Of the inherited state, only those three values come from the source.
 */
using System;



namespace BELDETOR.Dto.Inscripcion
{
    public class DocumentoExtendedDto : DocumentoDto
    {
        #region Attributes
        private string scurpNino = "";
        private string sdescgpodocumento ="";
        #endregion
        #region Default constructor
        public DocumentoExtendedDto() { }
        public DocumentoExtendedDto(DocumentoExtendedDto dto)
        {
            this.scurpNino = dto.scurpNino;
            this.sdescgpodocumento = dto.sdescgpodocumento;
            this.sCveDocumento	= dto.sCveDocumento;
            this.sCveGrupoDocumento	 = dto.sCveGrupoDocumento;
            this.sDescripcion = dto.sDescripcion;
        }
        #endregion
        #region Implementation of abstract methods
        #endregion
        #region Method re-implementation
        #endregion
        #region Class specific
        public String sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }
        public String sDescGpoDocumento
        {
            get { return sdescgpodocumento; }
            set { sdescgpodocumento = value; }
        }
        #endregion
        #region Methods override Object

        #region toString()
        /// <summary>
        /// Appends sCURPNino and sDescGpoDocumento after the DocumentoDto text, each followed by
        /// '|', so an object whose two added fields are empty adds "||".
        /// </summary>
        public override String ToString()
        {
            string temp = "";
            temp+= base.ToString();
            temp += this.sCURPNino + "|" ;
            temp += this.sDescGpoDocumento + "|" ;
			return temp ;
            
        }
        #endregion
        #endregion
    }
}
