/*
 * Runs usp_ReadCatTallaOMS for one gender and returns one CatTallaOmsDto per row, read by column
 * name: an Int16 age, its time unit, and the float thresholds from fTallaBajaSevera to fAlta. A
 * SqlException is logged and rethrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto.Expediente.PesoTalla;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.PesoTalla
{
    public class ExpPesoTallaTablaOmsTaDao : AbstractDao
    {
        private const string SP_READ_CAT_TALLA_OMS = "usp_ReadCatTallaOMS";

        public ExpPesoTallaTablaOmsTaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        public List<CatTallaOmsDto> READ_TABLA_CAT_TALLA_OMS(string genero)
        {
            string sqlTrace = "";

            try{
                SqlCommand command = GetNewCommand(SP_READ_CAT_TALLA_OMS);

                command.CommandType = CommandType.StoredProcedure;
                // Only the gender filter is sent, and the trace records just the procedure name,
                // not its value.
                command.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, genero));

                sqlTrace = SP_READ_CAT_TALLA_OMS;

                SqlDataReader reader = command.ExecuteReader();
                List<CatTallaOmsDto> list = new List<CatTallaOmsDto>();                

                while (reader.Read())
                {
                    CatTallaOmsDto  catTallaDto = new CatTallaOmsDto();
                    // Convert.ToInt16 and Convert.ToSingle throw on DBNull or on out-of-range
                    // values. For example, an iEdad of 40000 overflows Int16, so a single bad row
                    // aborts the whole read.
                    catTallaDto.iEdad = Convert.ToInt16(reader["iEdad"]);
                    catTallaDto.cGenero = Convert.ToString(reader["cGenero"]);
                    catTallaDto.cUnidadTiempo = Convert.ToString(reader["cUnidadTiempo"]);
                    catTallaDto.fTallaBajaSevera = Convert.ToSingle(reader["fTallaBajaSevera"]);
                    catTallaDto.fTallaBaja = Convert.ToSingle(reader["fTallaBaja"]);
                    catTallaDto.fNormal = Convert.ToSingle(reader["fNormal"]);
                    catTallaDto.fIdeal = Convert.ToSingle(reader["fIdeal"]);
                    catTallaDto.fNormalI = Convert.ToSingle(reader["fNormalI"]);
                    catTallaDto.fNormalII = Convert.ToSingle(reader["fNormalII"]);
                    catTallaDto.fAlta = Convert.ToSingle(reader["fAlta"]);

                    list.Add(catTallaDto);
                }                

                // The reader must be closed before the same connection runs another command unless
                // multiple active result sets are enabled.
                reader.Close();

                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ExpPesoTallaTablaOmsDao - READ_TABLA_TALLA_H_0M : " + sqlTrace + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
