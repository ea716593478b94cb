/*
 * Looks up the documents tied to a child, keyed by CURP, through four stored procedures, returning
 * either a typed list or a DataSet. SEARCH_DOCUMENTOS_ENTREGAR and DS_SEARCH_DOCUMENTOS_ENTREGAR
 * call the same procedure with the same CURP and Bit flag. The first maps each row by column
 * position into a DocumentoDto; the second lets a SqlDataAdapter fill a DataSet.
 * DS_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR sends the same two inputs to a different procedure, and the
 * two PADECIDAS methods send only the CURP. Each method logs its call text and rethrows when a
 * SqlException occurs.
 */
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class DocumentoDao : AbstractDao
    {
        /// <summary>
        /// Procedures used only by the two methods that take the CURP plus the Bit flag.
        /// </summary>
        private const string SP_SEARCH_DOCUMENTOS_ENTREGAR              = "usp_ReadDocumentoCurp";
        private const string SP_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR        = "usp_ReadGrupoDocumentoDocumento";

        /// <summary>
        /// The next two procedures take the CURP alone.
        /// </summary>
        private const string SP_DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS = "usp_ReadDocumentoNinoDocumento";

        private const string SP_DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS = "usp_ReadGrupoDocumentoCurp";


        public DocumentoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            :
            base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns an empty list when no rows come back.
        /// </summary>
        public List<DocumentoDto> SEARCH_DOCUMENTOS_ENTREGAR(DocumentoExtendedDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand Command = GetNewCommand(SP_SEARCH_DOCUMENTOS_ENTREGAR);
                Command.CommandType = System.Data.CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // The flag is bound as SqlDbType.Bit and becomes a second filter alongside the
                // CURP.
                Command.Parameters.Add(NewInputParameter("@p_bDiscapacidad", SqlDbType.Bit, dto.bDiscapacidad));           

                sQuery = SP_SEARCH_DOCUMENTOS_ENTREGAR + " @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);
                // The flag is appended to the log text after a space and no comma, using its
                // ToString output.
                sQuery += " @p_bDiscapacidad = " + dto.bDiscapacidad.ToString();

                // ExecuteReader needs an open connection; this method does not open one itself.
                SqlDataReader reader = Command.ExecuteReader();

                List<DocumentoDto> lista = new List<DocumentoDto>();

                while (reader.Read())
                {
                    // Three columns per row, read by position: 0 is the document key, 1 the group
                    // key and 2 the description.
                    int AuxPos = 0;

                    var Dto = new DocumentoDto();

                    // The helper is fully qualified because this file has no using directive for
                    // BELDETOR.Framework.Util.
                    Dto.sCveDocumento       = BELDETOR.Framework.Util.DBNullToNotNull.GetString(reader, AuxPos++);
                    Dto.sCveGrupoDocumento  = BELDETOR.Framework.Util.DBNullToNotNull.GetString(reader, AuxPos++);
                    Dto.sDescripcion        = BELDETOR.Framework.Util.DBNullToNotNull.GetString(reader, AuxPos++);

                    lista.Add(Dto);
                }

                // Runs only on the success path, which frees the connection for the next command.
                reader.Close();

                return lista;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - SEARCH_DOCUMENTOS_ENTREGAR : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }// catch ( SqlException )

        }// SEARCH_DOCUMENTOS_ENTREGAR (dto)
        /// <summary>
        /// Same procedure and parameters as SEARCH_DOCUMENTOS_ENTREGAR, but every result set is
        /// kept in a DataSet rather than being mapped to DTOs.
        /// </summary>
        public DataSet DS_SEARCH_DOCUMENTOS_ENTREGAR(DocumentoExtendedDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand Command = GetNewCommand(SP_SEARCH_DOCUMENTOS_ENTREGAR);
                Command.CommandType = CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                Command.Parameters.Add(NewInputParameter("@p_bDiscapacidad", SqlDbType.Bit, dto.bDiscapacidad));           

                sQuery = SP_SEARCH_DOCUMENTOS_ENTREGAR + " @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);
                sQuery += " @p_bDiscapacidad = " + dto.bDiscapacidad.ToString();

                DataSet             oDataSet    = new DataSet();
                SqlDataAdapter      adapter     = new SqlDataAdapter(Command);

                adapter.Fill(oDataSet);

                return oDataSet;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - DS_SEARCH_DOCUMENTOS_ENTREGAR : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }// catch ( SqlException )

        }// DS_SEARCH_DOCUMENTOS_ENTREGAR (dto)

        /// <summary>
        /// Sends the same CURP and flag to the group procedure and returns every result set it
        /// produces.
        /// </summary>
        public DataSet DS_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR(DocumentoExtendedDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand Command = GetNewCommand(SP_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR);
                Command.CommandType = CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                Command.Parameters.Add(NewInputParameter("@p_bDiscapacidad", SqlDbType.Bit, dto.bDiscapacidad));    

                sQuery = SP_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR + " @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);
                sQuery += " @p_bDiscapacidad = " + dto.bDiscapacidad.ToString();

                DataSet             oDataSet = new DataSet();
                SqlDataAdapter      adapter  = new SqlDataAdapter(Command);

                adapter.Fill(oDataSet);

                return oDataSet;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - DS_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }// catch ( SqlException )

        }

        public DataSet DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS(DocumentoExtendedDto dto)
        {
            string          sQuery = "";

            try
            {
                SqlCommand                  Command = GetNewCommand(SP_DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS);
                Command.CommandType         = CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));


                sQuery = SP_DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS + " @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                DataSet                     oDataSet = new DataSet();
                SqlDataAdapter              adapter  = new SqlDataAdapter(Command);

                adapter.Fill(oDataSet);

                return oDataSet;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        public DataSet DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS(DocumentoExtendedDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand Command = GetNewCommand(SP_DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS);
                Command.CommandType = CommandType.StoredProcedure;

                // This procedure takes the CURP as @p_CurpNino rather than @p_cCURPNino, so the
                // name has to match its declaration.
                Command.Parameters.Add(NewInputParameter("@p_CurpNino", SqlDbType.VarChar, dto.sCURPNino));

                sQuery = SP_DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS + " @p_CurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                DataSet oDataSet = new DataSet();
                SqlDataAdapter adapter = new SqlDataAdapter(Command);

                adapter.Fill(oDataSet);

                return oDataSet;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            } 
        }

    }
}
