/*
 * Loads the TipoDocumentoCurricular catalogue through a parameterless stored procedure, turning
 * each row into a DTO with a 16-bit key and a description.
 */
using System.Collections.Generic;
using System.Text;

using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.Personal
{
    public class TipoDocumentoCurricularDao : AbstractDao
    {
        private const string SP_SEARCH_TIPO_DOCUMENTO_CV = "usp_IpeReadTipoDoctoCV";
        public TipoDocumentoCurricularDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base( sqlConnection, sqlTransaction) { }


        /// <summary>
        /// Returns an empty list when the procedure yields no rows; the reader is closed before
        /// returning, and a SqlException is logged with the procedure name and rethrown.
        /// </summary>
        public List<TipoDocumentoCurricularDto> SEARCH_TIPO_DOCUMENTO_CV()
        {
            string sQuery = "";
            try
            {
                SqlCommand cmd = base.GetNewCommand(SP_SEARCH_TIPO_DOCUMENTO_CV);
                cmd.CommandType = CommandType.StoredProcedure;
                sQuery = SP_SEARCH_TIPO_DOCUMENTO_CV;
                SqlDataReader dr = cmd.ExecuteReader();
                List<TipoDocumentoCurricularDto> listadto = new List<TipoDocumentoCurricularDto>();
                while (dr.Read())
                {
                    TipoDocumentoCurricularDto dto;
                    int i = 0;
                    dto = new TipoDocumentoCurricularDto();
                    // Column 0 is read as the 16-bit key and column 1 as the description, so the
                    // procedure must return them in that order.
                    dto.iCveTipoDocumento = DBNullToNotNull.GetInt16(dr, i++);
                    dto.sDescripcion = DBNullToNotNull.GetString(dr, i++);
                    listadto.Add(dto);
                }
                dr.Close();
                return listadto;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("TipoDocumentoCurricularDao - SEARCH_TIPO_DOCUMENTO_CV : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
    }
}
