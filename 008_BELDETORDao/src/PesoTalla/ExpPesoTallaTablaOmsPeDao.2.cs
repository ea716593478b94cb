/*
 * Reads a weight reference table from usp_ReadCatPesoOMS, filtered by gender and measurement type.
 * Each row is mapped by column name into a CatPesoOmsDto holding the measure, gender, table type
 * and the float thresholds fEmaciacionSevera through fObesidad.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto.Expediente.PesoTalla;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.PesoTalla
{
    public class ExpPesoTallaTablaOmsPeDao : AbstractDao
    {
        private const string USP_READ_TABLA_PESO = "usp_ReadCatPesoOMS";

        public ExpPesoTallaTablaOmsPeDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        public List<CatPesoOmsDto> READ_TABLA_PESO(string genero, string tipoMedicion)
        {
            string sqlTrace = "";

            SqlCommand command = GetNewCommand(USP_READ_TABLA_PESO);

            command.CommandType = CommandType.StoredProcedure;
            command.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, genero));
            command.Parameters.Add(NewInputParameter("@p_cTipoMedicion", SqlDbType.VarChar, tipoMedicion));

            sqlTrace = USP_READ_TABLA_PESO;

            SqlDataReader reader = command.ExecuteReader();
            List<CatPesoOmsDto> list = new List<CatPesoOmsDto>();

            // This first instance is replaced on every iteration and never added to the list, so
            // an empty result returns an empty list.
            CatPesoOmsDto dto = new CatPesoOmsDto();
            // The try starts after ExecuteReader, so the finally below closes the reader whether
            // the loop finishes, a conversion throws, or a SqlException is logged and rethrown.
            try
            {
                while (reader.Read())
                {                                        
                    dto = new CatPesoOmsDto();
                    // Columns are looked up by name, so their order in the result set does not
                    // matter. Convert.ToSingle throws InvalidCastException on DBNull, so every
                    // numeric column must be non-null, while Convert.ToString turns DBNull into an
                    // empty string.
                    dto.fMedida = Convert.ToSingle(reader["fMedida"]);
                    dto.cGenero = Convert.ToString(reader["cGenero"]);
                    dto.cTipoTabla = Convert.ToString(reader["cTipoTabla"]);
                    dto.fEmaciacionSevera = Convert.ToSingle(reader["fEmaciacionSevera"]);
                    dto.fEmaciacion = Convert.ToSingle(reader["fEmaciacion"]);
                    dto.fNormal = Convert.ToSingle(reader["fNormal"]);
                    dto.fIdeal = Convert.ToSingle(reader["fIdeal"]);
                    dto.fNormalCPRS = Convert.ToSingle(reader["fNormalCPRS"]);
                    dto.fSobrepeso = Convert.ToSingle(reader["fSobrepeso"]);
                    dto.fObesidad = Convert.ToSingle(reader["fObesidad"]);                    
                    
                    list.Add(dto);
                }

                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ExpPesoTallaTablaOmsPeDao - USP_READ_TABLA_PESO : " + sqlTrace + " | Error: " + e.Message);
                throw e;
            }
            finally
            {
                reader.Close();
            }

        }
    }
}
