/*
 * Loads the whole list of marital status entries, each a string key plus a description, from one
 * stored procedure into EstadoCivilDto objects.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class EstadoCivilDao : AbstractDao
    {
        public EstadoCivilDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        private const string SP_SEARCH_ESTADO_CIVIL = "usp_ReadEstadoCivil";

        /// <summary>
        /// Columns are read by position: 0 is the string key and 1 is the description. An empty
        /// result returns an empty list, never null. The reader is closed before returning. A
        /// SqlException is logged with the procedure name and rethrown.
        /// </summary>
        public List<EstadoCivilDto> SEARCH_ESTADO_CIVIL()
        {
            string vsQuery = "";
            try
            {
                SqlCommand selectEstadoCivilCmd = GetNewCommand(SP_SEARCH_ESTADO_CIVIL);
                selectEstadoCivilCmd.CommandType = CommandType.StoredProcedure;

                vsQuery = SP_SEARCH_ESTADO_CIVIL;

                SqlDataReader SelectEstadoCivilReader = selectEstadoCivilCmd.ExecuteReader();
                List<EstadoCivilDto> listaEstadoCivilDto = new List<EstadoCivilDto>();

                while (SelectEstadoCivilReader.Read())
                {
                    EstadoCivilDto dtoRet;
                    int i = 0;

                    dtoRet = new EstadoCivilDto();
                    dtoRet.sCveEstadoCivil = DBNullToNotNull.GetString(SelectEstadoCivilReader, i++);
                    dtoRet.sDescripcion = DBNullToNotNull.GetString(SelectEstadoCivilReader, i++);

                    listaEstadoCivilDto.Add(dtoRet);
                }
                SelectEstadoCivilReader.Close();

                return listaEstadoCivilDto;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EstadoCivilDao - SEARCH_ESTADO_CIVIL : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }
    }
}
