/*
 * Loads the padecidas variant of the documents to deliver, and their groups, through DocumentoDao.
 * It then combines copies of both result tables in dsDocumentosExistentesPadecidas, linked by a
 * GpToDoc relation on CveGrupoDocumento. Callers read either raw set or the combined set through
 * the three getters after PerformOperation.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using System;
using System.Data;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCargarDocumentosExistentesPadecidasCmd : AbstractCmd
    {
        DocumentoExtendedDto documentoExtendedDto = new DocumentoExtendedDto();
        DataSet dsDocumentosExistentesPadecidas = new DataSet();

        DataSet dsDocumentos = new DataSet();
        DataSet dsGruposDocumentos = new DataSet();
        DataTable dtDocumento = new DataTable();
        DataTable dtDocumentoGrupo = new DataTable();

        public InscripcionCargarDocumentosExistentesPadecidasCmd(DocumentoExtendedDto dtoExtendedDocumento)
        {
            documentoExtendedDto = dtoExtendedDocumento;
        }

        protected override String GetName()
        {
            return "InscripcionCargarDocumentosExistentesPadecidasCmd";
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
            dsDocumentos = documentoDao.DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS(documentoExtendedDto);
            dsGruposDocumentos = documentoDao.DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS(documentoExtendedDto);

            // Carga en dataSet
            dtDocumento = new DataView(dsDocumentos.Tables[0]).Table;
            dtDocumento.TableName = "DTDocumentos";
            dtDocumentoGrupo = new DataView(dsGruposDocumentos.Tables[0]).Table;
            dtDocumentoGrupo.TableName = "DTGruposDocumentos";

            // Uniendo los dataTable en un dataSet
            dsDocumentosExistentesPadecidas.Tables.Add(dtDocumento.Copy());
            dsDocumentosExistentesPadecidas.Tables.Add(dtDocumentoGrupo.Copy());

            // The relation creates a unique constraint on the group key and a foreign key on
            // documents by default. A duplicate group key, or a document whose group is absent,
            // makes Add throw.
            dsDocumentosExistentesPadecidas.Relations.Add("GpToDoc", dsDocumentosExistentesPadecidas.Tables["DTGruposDocumentos"].Columns["CveGrupoDocumento"], dsDocumentosExistentesPadecidas.Tables["DTDocumentos"].Columns["CveGrupoDocumento"]);

            return bResult;
        }


        public DataSet GetDsDocuemntosPadecidas()
        {
            return dsDocumentos;
        }

        public DataSet GetDsDocuemntosGruposPadecidas()
        {
            return dsGruposDocumentos;        
        }

        public DataSet GetDocumentosExistentesPadecidas()
        {
            return dsDocumentosExistentesPadecidas;
        }
    }
}
