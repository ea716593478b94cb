/*
 * Reads, calculates, inserts, updates and deletes hydration presentation rows through five stored
 * procedures. The two read methods send no parameters and map each row by column position into
 * Pca_PresentacionHidratacionExtendedDto, returning an empty list when no rows come back. The
 * write methods pass dto fields as typed input parameters and return true once the procedure
 * completes. Each method keeps its call text in _sQuery only for logging a SqlException, which is
 * then rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_PresentacionHidratacionDao : AbstractDao
    {
        #region Nombres Stored Procedure
        /// <summary>
        /// These are the names of the five procedures. INSERT and UPDATE also spell their names as
        /// literals in the log text, so a rename must change both places.
        /// </summary>
        private const string SP_SEARCH_HIDRATACION = "usp_Pca_ReadHidratacion";
        private const string SP_SEARCH_CALCULAR_HIDRATACION = "usp_Pca_ReadCalcularHidratacion";
        private const string SP_INSERT_HIDRATACION = "usp_Pca_CreateHidratacion";
        private const string SP_UPDATE_HIDRATACION = "usp_Pca_UpdateHidratacion";
        private const string SP_DELETE_HIDRATACION = "usp_Pca_DeleteHidratacion";
        #endregion
        #region Constructor
        public Pca_PresentacionHidratacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }
        #endregion

        #region "Metodos Consulta"

        #region Métodos Leer/Consultar
        public List<Pca_PresentacionHidratacionExtendedDto> SEARCH_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_HIDRATACION);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // No parameters are sent, so the logged call text is just the procedure name.
                _sQuery = SP_SEARCH_HIDRATACION;

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_PresentacionHidratacionExtendedDto> lstPca_PresentacionHidratacionDto = new List<Pca_PresentacionHidratacionExtendedDto>();
                Pca_PresentacionHidratacionExtendedDto nuevo;
                while (dr.Read())
                {
                    // Reads go by position, reset to 0 on each row. The procedure must return key,
                    // dish key, dish description, bottles, cups, quantity and update date in this
                    // order.
                    int i = 0;
                    nuevo = new Pca_PresentacionHidratacionExtendedDto();
                    nuevo.iCvePresentacionHidratacion = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.iCveCatPlatillo = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.sDescPlatillo = DBNullToNotNull.GetString(dr, i++);
                    nuevo.iNumeroBiberones = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.iNumeroTazas = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.nCantidad = DBNullToNotNull.GetDecimal(dr, i++);
                    nuevo.dActualizacion = DBNullToNotNull.GetDateTime(dr, i++);
                    lstPca_PresentacionHidratacionDto.Add(nuevo);
                }
                dr.Close();
                return lstPca_PresentacionHidratacionDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - SEARCH_HIDRATACION : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// The calculation read returns five columns starting at the dish key. Unlike
        /// SEARCH_HIDRATACION, its rows carry no presentation key and no update date.
        /// </summary>
        public List<Pca_PresentacionHidratacionExtendedDto> SEARCH_CALCULAR_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CALCULAR_HIDRATACION);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                _sQuery = SP_SEARCH_CALCULAR_HIDRATACION;

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_PresentacionHidratacionExtendedDto> lstPca_PresentacionHidratacionDto = new List<Pca_PresentacionHidratacionExtendedDto>();
                Pca_PresentacionHidratacionExtendedDto nuevo;
                while (dr.Read())
                {
                    int i = 0;
                    // A fresh dto is created for each row so list entries stay distinct; reusing
                    // one instance would make every entry show the last row.
                    nuevo = new Pca_PresentacionHidratacionExtendedDto();
                    nuevo.iCveCatPlatillo = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.sDescPlatillo = DBNullToNotNull.GetString(dr, i++);
                    nuevo.iNumeroBiberones = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.iNumeroTazas = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.nCantidad = DBNullToNotNull.GetDecimal(dr, i++);
                    lstPca_PresentacionHidratacionDto.Add(nuevo);
                }
                // Closing the reader frees the connection for the next command.
                dr.Close();
                return lstPca_PresentacionHidratacionDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - SEARCH_CALCULAR_HIDRATACION : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion

        #region Métodos Insertar/Actualizar/Eliminar
        /// <summary>
        /// Método para insertar un registro en la base de datos 
        /// </summary>
        /// <param name="dto">Dto con datos a insertar</param>
        public bool INSERT_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_HIDRATACION);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                #region "Parameters"
                // Only the dish key and the two counts are sent; nCantidad is not passed in this
                // call.
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", System.Data.SqlDbType.Int, dto.iCveCatPlatillo));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", System.Data.SqlDbType.Int, dto.iNumeroBiberones));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroTazas", System.Data.SqlDbType.Int, dto.iNumeroTazas));

                // For example, dish 40, 3 bottles and a null cup count give '...
                // @p_iCveCatPlatillo = 40, @p_iNumeroBiberones = 3, @p_iNumeroTazas = null'.
                _sQuery = "usp_Pca_CreateHidratacion @p_iCveCatPlatillo = " +
                    (dto.iCveCatPlatillo == null ? "null" : dto.iCveCatPlatillo.ToString()) + ", @p_iNumeroBiberones = " +
                    (dto.iNumeroBiberones == null ? "null" : dto.iNumeroBiberones.ToString()) + ", @p_iNumeroTazas = " +
                    (dto.iNumeroTazas == null ? "null" : dto.iNumeroTazas.ToString());

                #endregion

                // True means only that ExecuteNonQuery returned. Errors come out as the rethrown
                // SqlException, never as false.
                bool salida = false;
                cmd.ExecuteNonQuery();
                salida = true;
                return salida;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - INSERT_HIDRATACION : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Updates the counts of one presentation chosen by iCvePresentacionHidratacion. The dish
        /// key and quantity are not sent.
        /// </summary>
        public bool UPDATE_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_HIDRATACION);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                #region "Parameters"
                cmd.Parameters.Add(NewInputParameter("@p_iCvePresentacionHidratacion", System.Data.SqlDbType.Int, dto.iCvePresentacionHidratacion));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", System.Data.SqlDbType.Int, dto.iNumeroBiberones));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroTazas", System.Data.SqlDbType.Int, dto.iNumeroTazas));

                // For example, key 7, 2 bottles and 1 cup log as '...
                // @p_iCvePresentacionHidratacion = 7, @p_iNumeroBiberones = 2, @p_iNumeroTazas =
                // 1'.
                _sQuery = "usp_Pca_UpdateHidratacion @p_iCvePresentacionHidratacion = " +
                    (dto.iCvePresentacionHidratacion == null ? "null" : dto.iCvePresentacionHidratacion.ToString()) + ", @p_iNumeroBiberones = " +
                    (dto.iNumeroBiberones == null ? "null" : dto.iNumeroBiberones.ToString()) + ", @p_iNumeroTazas = " +
                    (dto.iNumeroTazas == null ? "null" : dto.iNumeroTazas.ToString());

                #endregion

                bool salida = false;
                // The row count is ignored, so a key that matches nothing still yields true.
                int num = cmd.ExecuteNonQuery();
                salida = true;
                return salida;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - UPDATE_HIDRATACION : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs the delete procedure and returns true once it completes.
        /// </summary>
        public bool DELETE_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_DELETE_HIDRATACION);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                _sQuery = SP_DELETE_HIDRATACION;

                bool salida = false;
                cmd.ExecuteNonQuery();
                salida = true;
                return salida;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - DELETE_HIDRATACION : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion
        #endregion //Fin Metodos Consulta
    }
}
