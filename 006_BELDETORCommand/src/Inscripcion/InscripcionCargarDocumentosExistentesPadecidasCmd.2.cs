/*
 * Builds the same grouped document structure as the plain document loader, but uses the DAO
 * queries for the padecidas document set. It copies the first table of each result, names the
 * copies DTDocumentos and DTGruposDocumentos, and adds them to a new DataSet. It then relates them
 * through GpToDoc on CveGrupoDocumento. The getters return both raw DataSets and the related one.
 */
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;
using System.Data;


namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCargarDocumentosExistentesPadecidasCmd : AbstractCmd
    {
        /// <summary>
        /// Overwritten by the constructor argument.
        /// </summary>
        private DocumentoExtendedDto documentoExtendedDto = new DocumentoExtendedDto();
        private DataSet dsDocumentosExistentesPadecidas = new DataSet();
        private DataSet dsDocumentos = new DataSet();
        private DataSet dsGruposDocumentos = new DataSet();
        private DataTable dtDocumento = new DataTable();
        private DataTable dtDocumentoGrupo = new DataTable();
        public InscripcionCargarDocumentosExistentesPadecidasCmd(DocumentoExtendedDto dtoExtendedDocumento)
        {
            this.documentoExtendedDto = dtoExtendedDocumento;
        }

        protected override string GetName()
        {
            return "InscripcionCargarDocumentosExistentesPadecidasCmd";
        }

        protected override string GetArgumentString()
        {
            return this.documentoExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool correcto = true;

            DocumentoDao documentoDao = new DocumentoDao(this.sqlConnection, this.sqlTransaction);

            this.documentoExtendedDto.sCURPNino = documentoExtendedDto.sCURPNino;
            // Both queries must return a DataSet with at least one table for the Tables[0] access
            // below.
            dsDocumentos = documentoDao.DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS(documentoExtendedDto);
            dsGruposDocumentos = documentoDao.DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS(documentoExtendedDto);

            DataView view = new DataView(dsDocumentos.Tables[0]);
            // DataView.Table is the source table itself, so the new name also appears in the raw
            // dsDocumentos returned by GetDsDocuemntosPadecidas.
            dtDocumento = view.Table;
            dtDocumento.TableName = "DTDocumentos";
            DataView viewGrp = new DataView(dsGruposDocumentos.Tables[0]);
            dtDocumentoGrupo = viewGrp.Table;
            dtDocumentoGrupo.TableName = "DTGruposDocumentos";
            // Copies are added because a DataTable already owned by another DataSet cannot be
            // added again.
            dsDocumentosExistentesPadecidas.Tables.Add(dtDocumento.Copy());
            dsDocumentosExistentesPadecidas.Tables.Add(dtDocumentoGrupo.Copy());
            // Group rows are the parent and documents the child. The default constraints require
            // unique group keys and existing parents, so data that breaks them makes this throw.
            dsDocumentosExistentesPadecidas.Relations.Add("GpToDoc", dsDocumentosExistentesPadecidas.Tables["DTGruposDocumentos"].Columns["CveGrupoDocumento"], dsDocumentosExistentesPadecidas.Tables["DTDocumentos"].Columns["CveGrupoDocumento"]);


            return correcto;
        }


        /// <summary>
        /// Raw document DataSet, including the table renamed above.
        /// </summary>
        public DataSet GetDsDocuemntosPadecidas()
        {
            return this.dsDocumentos;
        }

        public DataSet GetDsDocuemntosGruposPadecidas()
        {
            return this.dsGruposDocumentos;
        }

        /// <summary>
        /// Empty until PerformOperation runs; after that it holds the two related copies.
        /// </summary>
        public DataSet GetDocumentosExistentesPadecidas()
        {
            return this.dsDocumentosExistentesPadecidas;
        }
    }
}
