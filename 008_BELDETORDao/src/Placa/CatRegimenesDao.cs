/*
 * Reads the Placa dietary regimen catalogs through two stored procedures, each mapped into its own
 * DTO list. Both methods follow the same steps: build a command through AbstractDao on the
 * constructor's connection and transaction, run it as a stored procedure, map every row, close the
 * reader and return the list. The first method sends a query type and a key. The second sends no
 * parameters and reads an extended DTO that adds an Edad text column. A SqlException is logged
 * with the call text and rethrown.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;

///CLASE DE ACCESO A DATOS PARA LOS CATALOGOS DE PLACA
namespace BELDETOR.Dao.Placa
{
    public class CatRegimenesDao : AbstractDao
    {
        public CatRegimenesDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }

        private const String SP_READ_REGIMENES_PLACA = "usp_Pca_SearchCatRegimenes";

        private const String SP_READ_REGIMEN_ALIMENTICIO_CONCENTRADO_MANUAL = "usp_Pca_ReadCatRegimenAlimenticioConcentradoManual";

        /// <summary>
        /// Returns every regimen with its start and end month and day, sending query type 1 and key
        /// 0 to the procedure.
        /// </summary>
        public List<tbl_Pca_CatRegimenAlimenticioDto> SEARCH_ALL_REGIMENES()
        {
            // Stays empty in the log if the command fails before the text is set below.
            String strQuery = "";

            try
            {
                SqlCommand sqlComando = GetNewCommand(SP_READ_REGIMENES_PLACA);
                sqlComando.CommandType = System.Data.CommandType.StoredProcedure;

                sqlComando.Parameters.Add(NewInputParameter("@p_iTipoConsulta", 1));
                sqlComando.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", 0));
                
                // Log-only text that has to match the parameters added above.
                strQuery = "usp_Pca_SearchCatRegimenes @p_iTipoConsulta = 1, @p_iCveCatRegimenAlimenticio = 0";

                SqlDataReader reader = sqlComando.ExecuteReader();

                List<tbl_Pca_CatRegimenAlimenticioDto> regimenesPlaca = new List<tbl_Pca_CatRegimenAlimenticioDto>();
                while (reader.Read())
                {
                    // All columns are converted directly, so a DBNull in a numeric column throws
                    // InvalidCastException. A key outside -32768..32767 throws OverflowException
                    // on the narrowing to Int16.
                    var regimenPlaca = new tbl_Pca_CatRegimenAlimenticioDto()
                    {
                        iCveCatRegimenAlimenticio = Convert.ToInt16(reader["ClaveRegimenAlimenticio"]),
                        cDescripcion =  Convert.ToString(reader["Descripcion"]),
                        iMesInicial = Convert.ToInt32(reader["MesInicial"]),
                        iDiaInicial = Convert.ToInt32(reader["DiaInicial"]),
                        iMesFinal = Convert.ToInt32(reader["MesFinal"]),
                        iDiaFinal = Convert.ToInt32(reader["DiaFinal"])
                    };

                    regimenesPlaca.Add(regimenPlaca);
                }

                // Closed before returning so the connection can run another command.
                reader.Close();

                return regimenesPlaca;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CatFrutasDao - SEARCH_ALL_REGIMENES : " + strQuery + " | Error: " + ex.Message);
                throw ex;
            }

        }
        /// <summary>
        /// Runs the second procedure with no parameters; its column names match the DTO property
        /// names.
        /// </summary>
        public List<tbl_Pca_CatRegimenAlimenticioExtendedDto> SEARCH_REGIMEN_ALIMENTICIO_CONCENTRADO_MANUAL()
        {
            String strQuery = "";

            try
            {
                SqlCommand sqlComando = GetNewCommand(SP_READ_REGIMEN_ALIMENTICIO_CONCENTRADO_MANUAL);
                sqlComando.CommandType = System.Data.CommandType.StoredProcedure;

                // With no parameters to show, the procedure name alone is the logged call text.
                strQuery = SP_READ_REGIMEN_ALIMENTICIO_CONCENTRADO_MANUAL;

                SqlDataReader reader = sqlComando.ExecuteReader();

                List<tbl_Pca_CatRegimenAlimenticioExtendedDto> regimenesPlaca = new List<tbl_Pca_CatRegimenAlimenticioExtendedDto>();
                while (reader.Read())
                {
                    // Convert.ToString turns a DBNull in cDescripcion or Edad into an empty
                    // string, while a DBNull key still throws.
                    var regimenPlaca = new tbl_Pca_CatRegimenAlimenticioExtendedDto()
                    {
                        iCveCatRegimenAlimenticio = Convert.ToInt16(reader["iCveCatRegimenAlimenticio"]),
                        cDescripcion = Convert.ToString(reader["cDescripcion"]),
                        Edad = Convert.ToString(reader["Edad"])
                    };

                    regimenesPlaca.Add(regimenPlaca);
                }

                // Closed before returning, as in the search above.
                reader.Close();

                return regimenesPlaca;
            }
            catch (SqlException ex)
            {
                // Logs the call text and message, then rethrows to the caller.
                CommonLogger.EscribeLog("CatRegimenesDao - SEARCH_REGIMEN_ALIMENTICIO_CONCENTRADO_MANUAL : " + strQuery + " | Error: " + ex.Message);
                throw ex;
            }

        }
    }
}
