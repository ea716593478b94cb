/*
 * Reads the planning parameter rows through one stored procedure and maps each row to a
 * Pca_ParametroDto by column name. The connection and transaction come in through the constructor
 * and go to AbstractDao, whose GetNewCommand supplies the command.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_ParametroDao : AbstractDao
    {
        #region Nombres Stored Procedure
        private const string SP_READ_PARAMETROS = "usp_Pca_ReadParametros";
        #endregion

        #region Constructor
        public Pca_ParametroDao(SqlConnection sqlconnection, SqlTransaction sqltransaction)
            : base(sqlconnection, sqltransaction) { }
        #endregion

        #region Metodos Leer/Consultar
        public List<Pca_ParametroDto> READ_PARAMETROS()
        {
            string _sQuery = "";
            List<Pca_ParametroDto> lstdto = new List<Pca_ParametroDto>();
            try
            {
                SqlCommand cmd = GetNewCommand(SP_READ_PARAMETROS);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                _sQuery = SP_READ_PARAMETROS;

                SqlDataReader dr = cmd.ExecuteReader();
                while (dr.Read())
                {
                    // Columns are looked up by name, so a renamed column fails at run time.
                    // Convert.ToInt16 throws OverflowException for values outside -32768..32767,
                    // and Convert.ToInt16 or Convert.ToDateTime throw InvalidCastException on
                    // DBNull. Neither is a SqlException, so both pass the catch below without
                    // being logged.
                    Pca_ParametroDto dto = new Pca_ParametroDto
                    {
                        iCveParametro = Convert.ToInt16(dr["iCveParametro"]),
                        dPlaneacion = Convert.ToDateTime(dr["dPlaneacion"]),
                        dPrimeraMinuta = Convert.ToDateTime(dr["dPrimeraMinuta"]),
                        iMinutasPorCiclo = Convert.ToInt16(dr["iMinutasPorCiclo"]),
                        iMinutasPorPeriodo = Convert.ToInt16(dr["iMinutasPorPeriodo"]),
                        cDescripcion = Convert.ToString(dr["cDescripcion"])
                    };

                    lstdto.Add(dto);
                }
                dr.Close();
                return lstdto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_ParametroDao - READ_PARAMETROS  : " + _sQuery + " | Error: " + ex.Message);
                // The SqlException is logged with the procedure name and then replaced by a plain
                // Exception that carries only its message. Callers must therefore catch Exception,
                // not SqlException.
                throw new Exception(ex.Message);
            }
        }
        #endregion
    }
}
