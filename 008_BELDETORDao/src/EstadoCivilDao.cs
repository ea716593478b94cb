/*
 * Reads every row returned by a parameterless stored procedure into EstadoCivilDto objects,
 * running on the connection and transaction passed to the base class. Columns are read by
 * position, so the procedure's column order fixes which field each value lands in. A SqlException
 * is logged with the procedure name and rethrown to the caller.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class EstadoCivilDao : AbstractDao
    {
        private const string SP_SEARCH_ESTADO_CIVIL = "usp_ReadEstadoCivil";
        
        public EstadoCivilDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        public List<EstadoCivilDto> SEARCH_ESTADO_CIVIL()
        {
            String prompt = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ESTADO_CIVIL);
                cmd.CommandType = CommandType.StoredProcedure;

                prompt = SP_SEARCH_ESTADO_CIVIL;
                
                SqlDataReader dr = cmd.ExecuteReader();
                // When the procedure returns no rows the caller gets an empty list, not null.
                List<EstadoCivilDto> list = new List<EstadoCivilDto>();
                while (dr.Read())
                {
                    EstadoCivilDto estadoCivilDto;
                    // The ordinal restarts at 0 for each row: column 0 fills sCveEstadoCivil and
                    // column 1 fills sDescripcion.
                    Int32 count = 0;
                    estadoCivilDto = new EstadoCivilDto();

                    estadoCivilDto.sCveEstadoCivil = DBNullToNotNull.GetString(dr, count++);
                    estadoCivilDto.sDescripcion = DBNullToNotNull.GetString(dr, count++);

                    list.Add(estadoCivilDto);
                }
                // Closing the reader frees the shared connection so the next command on it can
                // run.
                dr.Close();
                return list;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("EstadoCivilDao - SEARCH_ESTADO_CIVIL : " + prompt + " | Error: " + sqle.Message);
                throw sqle;
            }
        }
    }
}
