/*
 * Links a document key and a document-group key to a child's identifier string, all three empty by
 * default. There are get/set properties and a copy constructor but no ToString override, so
 * printed output comes from the base class.
 */
using System;


namespace BELDETOR.Dto
{
    public class DocumentosNinosDto : AbstractDto
    {
        #region Campos DB
        private String scveDocumento = "";
        private String scveGrupoDocumento = "";
        private String scURPNino = "";
        #endregion

        #region Constructores
        public DocumentosNinosDto()
            : base()
        {
        }

        public DocumentosNinosDto(String cveDocumento, String cveGrupoDocumento, String CURPNino)
        {
            sCveDocumento = cveDocumento;
            sCveGrupoDocumento = cveGrupoDocumento;
            sCURPNino = CURPNino;
        }
        /// <summary>
        /// The first value is read from the source's private field and the rest through properties.
        /// Each getter just returns its field, so both routes copy the same values.
        /// </summary>
        public DocumentosNinosDto(DocumentosNinosDto dto)
        {
            sCveDocumento = dto.scveDocumento;
            sCveGrupoDocumento = dto.sCveGrupoDocumento;
            sCURPNino = dto.sCURPNino;
        }
        #endregion

        #region Encapsulamiento
        public String sCveDocumento
        {
            get { return scveDocumento; }
            set { scveDocumento = value; }
        }

        public String sCveGrupoDocumento
        {
            get { return scveGrupoDocumento; }
            set { scveGrupoDocumento = value; }
        }

        public String sCURPNino
        {
            get { return scURPNino; }
            set { scURPNino = value; }
        }

        #endregion
    }
}
