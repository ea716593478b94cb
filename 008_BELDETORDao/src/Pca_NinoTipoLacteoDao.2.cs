/*
 * Manages each child's milk-formula record, made of a CURP, dairy product name, total ration and
 * bottle count, through stored procedures, with one command per call from GetNewCommand of
 * AbstractDao. A listing method reads all records along with child, dairy and room names; a lookup
 * returns one child's bottles and ration only when exactly one row comes back; a scalar count is
 * read for a CURP; and insert, update and delete each send the CURP as the key. Every method logs
 * a SqlException together with a readable rendering of the call and then rethrows the same
 * exception.
 */
namespace BELDETOR.Dao
{
    using BELDETOR.Framework.Logger;
    using BELDETOR.Dto;
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.SqlClient;
    using BELDETOR.Dto.Placa;
    using BELDETOR.Framework.Util;

    /// <summary>
    /// Keeps no state beyond the connection and transaction passed to AbstractDao.
    /// </summary>
    public class Pca_NinoTipoLacteoDao : AbstractDao
    {
        #region Procedimientos almacenads

        /// <summary>
        /// Every procedure below takes the child's CURP except this listing one, which is called
        /// without parameters.
        /// </summary>
        private const String SP_SEARCH_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_ReadNinoFormulaLecheMaterna";
        private const String SP_GET_TOMAS_RACION_BY_CURP = "usp_Pca_ReadTomasRacionNino";
        private const String SP_COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_ReadNinoFormulaLecheMaternaExists";
        private const String SP_INSERT_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_CreateNinoFormulaLecheMaterna";
        private const String SP_UPDATE_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_UpdateNinoFormulaLecheMaterna";
        private const String SP_DELETE_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_DeleteNinoFormulaLecheMaterna";

        #endregion

        /// <summary>
        /// Constructor para cuando es transaccional
        /// </summary>        
        public Pca_NinoTipoLacteoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Método para buscar
        /// </summary>        
        public List<Pca_NinoTipoLacteoExtendedDto> SEARCH_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String sqlQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINO_FORMULA_LECHE_MATERNA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // With no parameters sent, the log text is only the procedure name.
                sqlQuery = SP_SEARCH_NINO_FORMULA_LECHE_MATERNA;

                SqlDataReader reader = sqlCommand.ExecuteReader();
                List<Pca_NinoTipoLacteoExtendedDto> list = new List<Pca_NinoTipoLacteoExtendedDto>();
                while (reader.Read())
                {
                    Pca_NinoTipoLacteoExtendedDto tmp;
                    int index = 0;

                    // Columns are read by ordinal in this order: CURP, child name, dairy name,
                    // room description, total ration, bottle count; a change in the procedure's
                    // column order would fill the wrong fields.
                    tmp = new Pca_NinoTipoLacteoExtendedDto();
                    tmp.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    tmp.sNombreNino = DBNullToNotNull.GetString(reader, index++);
                    tmp.sNombreLacteo = DBNullToNotNull.GetString(reader, index++);
                    tmp.sDescSala = DBNullToNotNull.GetString(reader, index++);
                    tmp.iTotalRacion = DBNullToNotNull.GetInt(reader, index++);
                    tmp.iNumeroBiberones = DBNullToNotNull.GetInt(reader, index++);

                    list.Add(tmp);
                }
                // A result with no rows returns an empty list rather than null.
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - SEARCH_NINO_FORMULA_LECHE_MATERNA : " + sqlQuery + " | Error: " + ex.Message);
                /* Lanza la excepción generada */
                throw ex;
            }
        }

        /// <summary>
        /// Looks up the bottle count and total ration for one CURP; the procedure must return
        /// bottles as the first column and ration as the second.
        /// </summary>
        public Pca_NinoTipoLacteoDto GET_TOMAS_RACION_BY_CURP(Pca_NinoTipoLacteoDto dto)
        {
            String sqlQuery = "";
            try
            {
                Pca_NinoTipoLacteoDto resultado = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_TOMAS_RACION_BY_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // A null or empty CURP is logged as null; the parameter itself receives the value
                // as given.
                sqlQuery = String.Concat(SP_GET_TOMAS_RACION_BY_CURP, " @p_cCURPNino = ", String.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino);
                int count = 0;
                SqlDataReader reader = sqlCommand.ExecuteReader();
                Pca_NinoTipoLacteoDto tmpResultado = new Pca_NinoTipoLacteoDto();
                // Each row overwrites the same object and increments count, so after the loop only
                // the last row's values remain.
                while (reader.Read())
                {
                    int index = 0;
                    tmpResultado.iNumeroBiberones = DBNullToNotNull.GetInt(reader, index++);
                    tmpResultado.iTotalRacion = DBNullToNotNull.GetInt(reader, index++);
                    count++;
                }
                reader.Close();
                // Exactly one row returns the filled object; zero rows, or two rows for the same
                // CURP, both return null, so callers cannot tell none from many.
                if (count == 1)
                    resultado = tmpResultado;
                else
                    resultado = null;
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - GET_TOMAS_RACION_BY_CURP : " + sqlQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the scalar the procedure yields for a CURP; Convert.ToInt32 turns a null result
        /// from a procedure that returns no rows into 0, while a database null would throw
        /// InvalidCastException.
        /// </summary>
        public int COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String sqlQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // Here only a null CURP is logged as null; an empty one is logged as empty text.
                sqlQuery = String.Concat(SP_COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA, " @p_cCURPNino = ", dto.sCURPNino == null ? "null" : dto.sCURPNino);
                int resultado = 0;
                resultado = Convert.ToInt32(sqlCommand.ExecuteScalar());
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA : " + sqlQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends CURP, ration and bottle count; the dairy name is not part of the insert, while the
        /// update does send it.
        /// </summary>
        public bool INSERT_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String sqlQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_NINO_FORMULA_LECHE_MATERNA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iTotalRacion", SqlDbType.Int, dto.iTotalRacion));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iNumeroBiberones", SqlDbType.Int, dto.iNumeroBiberones));
                sqlQuery = String.Concat(SP_INSERT_NINO_FORMULA_LECHE_MATERNA, " @p_cCURPNino = ", String.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino,
                    ", @p_iTotalRacion = ", dto.iTotalRacion.ToString(), ", @p_iNumeroBiberones = ", dto.iNumeroBiberones.ToString());

                bool resultado = false;
                sqlCommand.ExecuteNonQuery();
                // True means only that ExecuteNonQuery returned without error; affected rows are
                // not checked.
                resultado = true;
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - INSERT_NINO_FORMULA_LECHE_MATERNA : " + sqlQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método para actualizar el registro 
        /// </summary>
        public bool UPDATE_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String sqlQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_NINO_FORMULA_LECHE_MATERNA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cNombreLacteo", SqlDbType.VarChar, dto.sNombreLacteo));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iTotalRacion", SqlDbType.Int, dto.iTotalRacion));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iNumeroBiberones", SqlDbType.Int, dto.iNumeroBiberones));
                sqlQuery = String.Concat(SP_UPDATE_NINO_FORMULA_LECHE_MATERNA, " @p_cCURPNino = ", String.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino,
                    ", @p_cNombreLacteo = ", String.IsNullOrEmpty(dto.sNombreLacteo) ? "null" : dto.sNombreLacteo,
                    ", @p_iTotalRacion = ", dto.iTotalRacion.ToString(), ", @p_iNumeroBiberones = ", dto.iNumeroBiberones.ToString());

                bool resultado = false;
                int executeResult = sqlCommand.ExecuteNonQuery();
                // A CURP that matches no row still returns true, since the result depends only on
                // ExecuteNonQuery not throwing.
                resultado = true;
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - UPDATE_NINO_FORMULA_LECHE_MATERNA : " + sqlQuery + " | Error: " + ex.Message);
                throw ex;
            }

        }


        /// <summary>
        /// Método para eliminar el registro 
        /// </summary>
        public bool DELETE_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String sqlQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_NINO_FORMULA_LECHE_MATERNA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlQuery = String.Concat(SP_DELETE_NINO_FORMULA_LECHE_MATERNA, " @p_cCURPNino = ", String.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino);

                bool resultado = false;
                // Returns true once the procedure runs, even when no record had that CURP.
                sqlCommand.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - DELETE_NINO_FORMULA_LECHE_MATERNA : " + sqlQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
