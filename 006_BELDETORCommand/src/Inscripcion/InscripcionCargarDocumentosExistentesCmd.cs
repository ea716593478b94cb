/*
 * Loads the documents to deliver for a child, and their document groups, through two DocumentoDao
 * queries. It joins them into one DataSet with a parent-child relation from group to document on
 * CveGrupoDocumento. The raw query results stay available through GetDsDocuemntos and
 * GetDsDocuemntosGrupos, and the joined set through GetDocumentosExistentes.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System;
using System.Data;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCargarDocumentosExistentesCmd : AbstractCmd
    {
        DocumentoExtendedDto documentoExtendedDto = new DocumentoExtendedDto();
        DataSet dsDocumentosExistentes = new DataSet();

        DataSet dsDocumentos = new DataSet();
        DataSet dsGruposDocumentos = new DataSet();
        DataTable dtDocumento = new DataTable();
        DataTable dtDocumentoGrupo = new DataTable();

        public InscripcionCargarDocumentosExistentesCmd(DocumentoExtendedDto dtoExtendedDocumento)
        {
            documentoExtendedDto = dtoExtendedDocumento;
        }

        protected override String GetName()
        {
            return "InscripcionCargarDocumentosExistentesCmd";
        }

        protected override String GetArgumentString()
        {
            return documentoExtendedDto.ToString();
        }

        protected override Boolean IsTransactional()
        {



            return false;
        }

        protected override Boolean IsValidInput()
        {



            return true;
        }

        protected override Boolean PerformOperation()
        {

            bool bResult = true;
            DocumentoDao documentoDao = new DocumentoDao(sqlConnection, sqlTransaction);

            documentoExtendedDto.sCURPNino = documentoExtendedDto.sCURPNino;


            // Carga de datos
            dsDocumentos = documentoDao.DS_SEARCH_DOCUMENTOS_ENTREGAR(documentoExtendedDto);
            dsGruposDocumentos = documentoDao.DS_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR(documentoExtendedDto);

            // Carga en dataSet
            dtDocumento = new DataView(dsDocumentos.Tables[0]).Table;
            dtDocumento.TableName = "DTDocumentos";
            dtDocumentoGrupo = new DataView(dsGruposDocumentos.Tables[0]).Table;
            dtDocumentoGrupo.TableName = "DTGruposDocumentos";

            // Uniendo los dataTable en un dataSet
            dsDocumentosExistentes.Tables.Add(dtDocumento.Copy());
            dsDocumentosExistentes.Tables.Add(dtDocumentoGrupo.Copy());

            // Adding the relation also creates constraints by default. Group keys must be unique,
            // and each document's CveGrupoDocumento must exist among the groups, or Add throws.
            // The table and column names used here must match the names assigned above.
            dsDocumentosExistentes.Relations.Add("GpToDoc", dsDocumentosExistentes.Tables["DTGruposDocumentos"].Columns["CveGrupoDocumento"], dsDocumentosExistentes.Tables["DTDocumentos"].Columns["CveGrupoDocumento"]);

            return bResult;
        }


        public DataSet GetDsDocuemntos()
        {
            return dsDocumentos;
        }

        public DataSet GetDsDocuemntosGrupos()
        {
            return dsGruposDocumentos;        
        }

        public DataSet GetDocumentosExistentes()
        {
            return dsDocumentosExistentes;
        }
    }
}
