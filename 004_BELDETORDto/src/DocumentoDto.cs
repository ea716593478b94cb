/*
 * Carries a document key, its group key and a description as an AbstractDto, set through the
 * constructors or the plain properties. It does not override ToString, so printing an instance
 * gives only what AbstractDto returns, without these three values.
 */
using System;

namespace BELDETOR.Dto
{
    public class DocumentoDto : AbstractDto
    {
        #region Atributos

        private String scveDocumento = "";
        private String scveGrupoDocumento = "";
        private String sdescripcion = "";

        #endregion

        #region Constructor
        public DocumentoDto()
        { }

        /// <summary>
        /// Assigns through the properties, which store each argument unchanged, null included.
        /// </summary>
        public DocumentoDto(String cveDocumento, String cveGrupoDocumento, String descripcion)
        {
            sCveDocumento = cveDocumento;
            sCveGrupoDocumento = cveGrupoDocumento;
            sDescripcion = descripcion;
        }

        /// <summary>
        /// Reads the source's properties. A null dto throws NullReferenceException.
        /// </summary>
        public DocumentoDto(DocumentoDto dto)
        {
            sCveDocumento = dto.sCveDocumento;
            sCveGrupoDocumento = dto.sCveGrupoDocumento;
            sDescripcion = dto.sDescripcion;
        }
        #endregion

        #region Propiedades
        public String sCveDocumento
        {
            get
            {
                return scveDocumento;
            }
            set
            {
                scveDocumento = value;
            }
        }

        public String sCveGrupoDocumento
        {
            get
            {
                return scveGrupoDocumento;
            }
            set
            {
                scveGrupoDocumento = value;
            }
        }

        public String sDescripcion
        {
            get
            {
                return sdescripcion;
            }
            set
            {
                sdescripcion = value;
            }
        }
        #endregion
    }
}
