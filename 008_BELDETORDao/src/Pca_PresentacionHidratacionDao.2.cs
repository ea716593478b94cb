/*
 * Reads, calculates, creates, updates and deletes hydration presentation records (bottles, cups
 * and a quantity per dish), each through its own stored procedure. Commands come from
 * AbstractDao.GetNewCommand on the constructor's connection and transaction. Reads map rows by
 * column position into extended dtos, while writes run a non-query and return true. Every
 * SqlException is logged with a readable form of the call and rethrown.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_PresentacionHidratacionDao : AbstractDao
    {
        const string SP_SEARCH_HIDRATACION = "usp_Pca_ReadHidratacion";
        const string SP_SEARCH_CALCULAR_HIDRATACION = "usp_Pca_ReadCalcularHidratacion";
        const string SP_INSERT_HIDRATACION = "usp_Pca_CreateHidratacion";
        const string SP_UPDATE_HIDRATACION = "usp_Pca_UpdateHidratacion";
        const string SP_DELETE_HIDRATACION = "usp_Pca_DeleteHidratacion";

        public Pca_PresentacionHidratacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Calls the listing procedure without parameters and maps every row; an empty result
        /// yields an empty list.
        /// </summary>
        public List<Pca_PresentacionHidratacionExtendedDto> SEARCH_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_HIDRATACION);
                cmd.CommandType = CommandType.StoredProcedure;

                // With nothing bound, the procedure name alone serves as the call text for the
                // log.
                sqlComand = SP_SEARCH_HIDRATACION;

                SqlDataReader sdr = cmd.ExecuteReader();
                List<Pca_PresentacionHidratacionExtendedDto> lstResult = new List<Pca_PresentacionHidratacionExtendedDto>();
                while (sdr.Read())
                {
                    // index++ steps through columns 0 to 6: presentation key, dish key, dish name,
                    // bottles, cups, quantity and update date. The order of the assignments must
                    // match the procedure's output.
                    int index = 0;
                    Pca_PresentacionHidratacionExtendedDto dtomap = new Pca_PresentacionHidratacionExtendedDto();
                    dtomap.iCvePresentacionHidratacion = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.iCveCatPlatillo = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.sDescPlatillo = DBNullToNotNull.GetString(sdr, index++);
                    dtomap.iNumeroBiberones = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.iNumeroTazas = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.nCantidad = DBNullToNotNull.GetDecimal(sdr, index++);
                    dtomap.dActualizacion = DBNullToNotNull.GetDateTime(sdr, index++);

                    lstResult.Add(dtomap);
                }
                // Closed so the connection is free for the next command.
                sdr.Close();

                return lstResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - SEARCH_HIDRATACION : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Same as the listing read, but against the calculation procedure. Its rows have five
        /// columns, starting with the dish key, and no presentation key or update date, so those
        /// fields keep the values of a new dto.
        /// </summary>
        public List<Pca_PresentacionHidratacionExtendedDto> SEARCH_CALCULAR_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CALCULAR_HIDRATACION);
                cmd.CommandType = CommandType.StoredProcedure;

                sqlComand = SP_SEARCH_CALCULAR_HIDRATACION;

                SqlDataReader sdr = cmd.ExecuteReader();
                List<Pca_PresentacionHidratacionExtendedDto> lstResult = new List<Pca_PresentacionHidratacionExtendedDto>();
                while (sdr.Read())
                {
                    int index = 0;
                    Pca_PresentacionHidratacionExtendedDto dtomap = new Pca_PresentacionHidratacionExtendedDto();
                    dtomap.iCveCatPlatillo = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.sDescPlatillo = DBNullToNotNull.GetString(sdr, index++);
                    dtomap.iNumeroBiberones = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.iNumeroTazas = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.nCantidad = DBNullToNotNull.GetDecimal(sdr, index++);

                    lstResult.Add(dtomap);
                }
                sdr.Close();

                return lstResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - SEARCH_CALCULAR_HIDRATACION : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Binds the dish key, bottle count and cup count; nCantidad is not sent. Returns true when
        /// ExecuteNonQuery completes; otherwise the SqlException is logged and rethrown.
        /// </summary>
        public bool INSERT_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_HIDRATACION);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", SqlDbType.Int, dto.iCveCatPlatillo));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", SqlDbType.Int, dto.iNumeroBiberones));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroTazas", SqlDbType.Int, dto.iNumeroTazas));

                // The call text mirrors the bound parameters, writing null for unset values. It is
                // ready before execution so the catch can log it.
                sqlComand = "usp_Pca_CreateHidratacion @p_iCveCatPlatillo = " + (dto.iCveCatPlatillo == null ? "null" : dto.iCveCatPlatillo.ToString()) +
                    ", @p_iNumeroBiberones = " + (dto.iNumeroBiberones == null ? "null" : dto.iNumeroBiberones.ToString()) +
                    ", @p_iNumeroTazas = " + (dto.iNumeroTazas == null ? "null" : dto.iNumeroTazas.ToString()) + "";

                bool res = false;
                cmd.ExecuteNonQuery();
                res = true;
                return res;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - INSERT_HIDRATACION : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Targets the row by iCvePresentacionHidratacion and sends only the bottle and cup counts.
        /// </summary>
        public bool UPDATE_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_HIDRATACION);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCvePresentacionHidratacion", SqlDbType.Int, dto.iCvePresentacionHidratacion));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", SqlDbType.Int, dto.iNumeroBiberones));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroTazas", SqlDbType.Int, dto.iNumeroTazas));

                sqlComand = "usp_Pca_UpdateHidratacion @p_iCvePresentacionHidratacion = " + (dto.iCvePresentacionHidratacion == null ? "null" : dto.iCvePresentacionHidratacion.ToString()) +
                    ", @p_iNumeroBiberones = " + (dto.iNumeroBiberones == null ? "null" : dto.iNumeroBiberones.ToString()) +
                    ", @p_iNumeroTazas = " + (dto.iNumeroTazas == null ? "null" : dto.iNumeroTazas.ToString()) + "";

                bool res = false;
                cmd.ExecuteNonQuery();
                res = true;
                return res;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - UPDATE_HIDRATACION : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Executes the delete procedure with no parameters bound, so the call text is the
        /// procedure name. Returns true or throws.
        /// </summary>
        public bool DELETE_HIDRATACION(Pca_PresentacionHidratacionDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_DELETE_HIDRATACION);
                cmd.CommandType = CommandType.StoredProcedure;

                sqlComand = SP_DELETE_HIDRATACION;
                bool res = false;
                cmd.ExecuteNonQuery();
                res = true;
                return res;
            }
            catch (SqlException e)
            {
                // If the error occurs before sqlComand is set, the log shows an empty call text.
                CommonLogger.EscribeLog("Pca_PresentacionHidratacionDao - DELETE_HIDRATACION : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
