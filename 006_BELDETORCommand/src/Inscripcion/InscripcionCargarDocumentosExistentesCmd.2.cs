/*
 * Loads the documents to deliver and their groups for a child as two DataSets. It then builds a
 * third DataSet holding copies of both first tables, renamed DTDocumentos and DTGruposDocumentos.
 * The copies are joined by the relation GpToDoc on CveGrupoDocumento, groups as parent and
 * documents as child. The getters expose the two raw DataSets and the combined one.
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
    public class InscripcionCargarDocumentosExistentesCmd : AbstractCmd
    {
        /// <summary>
        /// The initial instance is replaced by the constructor argument.
        /// </summary>
        private DocumentoExtendedDto documentoExtendedDto = new DocumentoExtendedDto();
        private DataSet dsDocumentosExistentes = new DataSet();
        private DataSet dsDocumentos = new DataSet();
        private DataSet dsGruposDocumentos = new DataSet();
        private DataTable dtDocumento = new DataTable();
        private DataTable dtDocumentoGrupo = new DataTable();
        public InscripcionCargarDocumentosExistentesCmd(DocumentoExtendedDto dtoExtendedDocumento)
        {
            this.documentoExtendedDto = dtoExtendedDocumento;
        }

        protected override string GetName()
        {
            return "InscripcionCargarDocumentosExistentesCmd";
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
            // Each DataSet is expected to contain at least one table; Tables[0] below fails if it
            // has none.
            dsDocumentos = documentoDao.DS_SEARCH_DOCUMENTOS_ENTREGAR(documentoExtendedDto);
            dsGruposDocumentos = documentoDao.DS_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR(documentoExtendedDto);

            DataView view = new DataView(dsDocumentos.Tables[0]);
            // DataView.Table returns the underlying table, not a copy, so renaming it also renames
            // the table inside dsDocumentos.
            dtDocumento = view.Table;
            dtDocumento.TableName = "DTDocumentos";
            DataView viewGrp = new DataView(dsGruposDocumentos.Tables[0]);
            dtDocumentoGrupo = viewGrp.Table;
            dtDocumentoGrupo.TableName = "DTGruposDocumentos";
            // Copy() is required because a DataTable can belong to only one DataSet. Adding the
            // originals would throw, since they already belong to the raw DataSets.
            dsDocumentosExistentes.Tables.Add(dtDocumento.Copy());
            dsDocumentosExistentes.Tables.Add(dtDocumentoGrupo.Copy());
            // The lookups depend on the names assigned above. By default the relation also adds a
            // unique constraint on the group column and a foreign key on the documents column.
            // Duplicate group keys, or a document whose group is absent, make this call throw.
            dsDocumentosExistentes.Relations.Add("GpToDoc", dsDocumentosExistentes.Tables["DTGruposDocumentos"].Columns["CveGrupoDocumento"], dsDocumentosExistentes.Tables["DTDocumentos"].Columns["CveGrupoDocumento"]);


            return correcto;
        }


        /// <summary>
        /// The raw DataSet, which after PerformOperation holds the renamed table.
        /// </summary>
        public DataSet GetDsDocuemntos()
        {
            return this.dsDocumentos;
        }

        public DataSet GetDsDocuemntosGrupos()
        {
            return this.dsGruposDocumentos;
        }

        /// <summary>
        /// Has no tables until PerformOperation has run.
        /// </summary>
        public DataSet GetDocumentosExistentes()
        {
            return this.dsDocumentosExistentes;
        }
    }
}
