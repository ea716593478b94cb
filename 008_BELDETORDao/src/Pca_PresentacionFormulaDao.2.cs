/*
 * Reads, calculates, creates, updates and deletes formula presentation records through five stored
 * procedures, one per method. Each method takes a command from AbstractDao.GetNewCommand and binds
 * the dto fields as typed input parameters. It then builds a readable copy of the call for logging
 * and either maps result rows by column position or runs a non-query. A SqlException is written to
 * CommonLogger with that call text and rethrown; other exceptions pass straight through.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Declares no fields besides the procedure-name constants; every command runs on the
    /// connection and transaction given to the constructor.
    /// </summary>
    public class Pca_PresentacionFormulaDao : AbstractDao
    {
        /// <summary>
        /// These procedure names both create the commands and, for the parameterless delete, serve
        /// as the logged call text.
        /// </summary>
        const string SP_SEARCH_FORMULA_MOD_PROT_SEG = "usp_Pca_ReadFormulaModProtSeg";
        const string SP_SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG = "usp_Pca_ReadCalcularFormulaModProtSeg";
        const string SP_INSERT_FORMULA_MOD_PROT_SEG = "usp_Pca_CreateFormulaModProtSeg";
        const string SP_UPDATE_FORMULA_MOD_PROT_SEG = "usp_Pca_UpdateFormulaModProtSeg";
        const string SP_DELETE_FORMULA_MOD_PROT_SEG = "usp_Pca_DeleteFormulaModProtSeg";

        public Pca_PresentacionFormulaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Filters by formula type only. Each row becomes an extended dto holding the presentation
        /// key, dish key and name, bottle count, water and formula amounts, and the last update; an
        /// empty result gives an empty list.
        /// </summary>
        public List<Pca_PresentacionFormulaExtendedDto> SEARCH_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormulaDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iTipoFormula", SqlDbType.Int, dto.iTipoFormula));
                
                // Written before ExecuteReader so that a failure during execution is logged with
                // the parameter value; a null type appears as the word null.
                sqlComand = "usp_Pca_ReadFormulaModProtSeg @p_iTipoFormula = " + (dto.iTipoFormula == null ? "null" : dto.iTipoFormula.ToString());

                SqlDataReader sdr = cmd.ExecuteReader();
                List<Pca_PresentacionFormulaExtendedDto> lstResult = new List<Pca_PresentacionFormulaExtendedDto>();
                while (sdr.Read())
                {
                    // Reset to 0 for each row; index++ walks columns 0 through 6 in the order of
                    // the assignments below, so moving a line makes it read the wrong column.
                    int index = 0;
                    Pca_PresentacionFormulaExtendedDto dtomap = new Pca_PresentacionFormulaExtendedDto();
                    dtomap.iCvePresentacionFormula = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.iCveCatPlatillo = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.sDescPlatillo = DBNullToNotNull.GetString(sdr, index++);
                    dtomap.iNumeroBiberones = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.nCantidadAgua = DBNullToNotNull.GetDecimal(sdr, index++);
                    dtomap.nCantidadFormula = DBNullToNotNull.GetDecimal(sdr, index++);
                    dtomap.dActualizacion = DBNullToNotNull.GetDateTime(sdr, index++);

                    
                    lstResult.Add(dtomap);
                }
                // Closed before returning because the connection cannot start another command
                // while this reader is open, unless MARS is enabled.
                sdr.Close();

                return lstResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - SEARCH_FORMULA_MOD_PROT_SEG : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Same call shape as the search above, but against the calculation procedure, whose rows
        /// have five columns and no presentation key or update date.
        /// </summary>
        public List<Pca_PresentacionFormulaExtendedDto> SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormulaDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iTipoFormula", SqlDbType.Int, dto.iTipoFormula));

                sqlComand = "usp_Pca_ReadCalcularFormulaModProtSeg @p_iTipoFormula = " + (dto.iTipoFormula == null ? "null" : dto.iTipoFormula.ToString());

                SqlDataReader sdr = cmd.ExecuteReader();
                List<Pca_PresentacionFormulaExtendedDto> lstResult = new List<Pca_PresentacionFormulaExtendedDto>();
                while (sdr.Read())
                {
                    // Columns 0 to 4 map to the dish key, dish name, bottle count, water amount
                    // and formula amount.
                    int index = 0;
                    Pca_PresentacionFormulaExtendedDto dtomap = new Pca_PresentacionFormulaExtendedDto();
                    dtomap.iCveCatPlatillo = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.sDescPlatillo = DBNullToNotNull.GetString(sdr, index++);
                    dtomap.iNumeroBiberones = DBNullToNotNull.GetInt(sdr, index++);
                    dtomap.nCantidadAgua = DBNullToNotNull.GetDecimal(sdr, index++);
                    dtomap.nCantidadFormula = DBNullToNotNull.GetDecimal(sdr, index++);
                    // No formula-type column is read, so each result carries the type taken from
                    // the request.
                    dtomap.iTipoFormula = dto.iTipoFormula;

                    lstResult.Add(dtomap);
                }
                sdr.Close();

                return lstResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - SP_SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Binds the type, dish, bottle count and the two decimal amounts, then runs the insert.
        /// Returns true once ExecuteNonQuery finishes; a SqlException is logged and rethrown, so
        /// false is never returned.
        /// </summary>
        public bool INSERT_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormulaDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iTipoFormula", SqlDbType.Int, dto.iTipoFormula));
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", SqlDbType.Int, dto.iCveCatPlatillo));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", SqlDbType.Int, dto.iNumeroBiberones));
                // The amounts are bound as SqlDbType.Decimal; the parameter names use a d prefix
                // while the dto fields use n.
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadAgua", SqlDbType.Decimal, dto.nCantidadAgua));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadFormula", SqlDbType.Decimal, dto.nCantidadFormula));

                sqlComand = "usp_Pca_CreateFormulaModProtSeg @p_iTipoFormula = " + (dto.iTipoFormula == null ? "null" : dto.iTipoFormula.ToString()) +
                    ", @p_iCveCatPlatillo = " + (dto.iCveCatPlatillo == null ? "null" : dto.iCveCatPlatillo.ToString()) +
                    ", @p_iNumeroBiberones = " + (dto.iNumeroBiberones == null ? "null" : dto.iNumeroBiberones.ToString()) +
                    ", @p_dCantidadAgua = " + (dto.nCantidadAgua == null ? "null" : dto.nCantidadAgua.ToString()) +
                    ", @p_dCantidadFormula = " + (dto.nCantidadFormula == null ? "null" : dto.nCantidadFormula.ToString()) + "";
                bool res = false;
                cmd.ExecuteNonQuery();
                res = true;
                return res;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - INSERT_FORMULA_MOD_PROT_SEG : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Identifies the row by iCvePresentacionFormula and sends the type, bottle count and
        /// amounts; the dish key is not sent. Like the insert, it returns true or throws.
        /// </summary>
        public bool UPDATE_FORMULA_MODIFICADA_PROTEINAS(Pca_PresentacionFormulaDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCvePresentacionFormula", SqlDbType.Int, dto.iCvePresentacionFormula));
                cmd.Parameters.Add(NewInputParameter("@p_iTipoFormula", SqlDbType.Int, dto.iTipoFormula));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", SqlDbType.Int, dto.iNumeroBiberones));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadAgua", SqlDbType.Decimal, dto.nCantidadAgua));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadFormula", SqlDbType.Decimal, dto.nCantidadFormula));

                sqlComand = "usp_Pca_UpdateFormulaModProtSeg @p_iCvePresentacionFormula = " + (dto.iCvePresentacionFormula == null ? "null" : dto.iCvePresentacionFormula.ToString()) +
                    ", @p_iTipoFormula = " + (dto.iTipoFormula == null ? "null" : dto.iTipoFormula.ToString()) +
                    ", @p_iNumeroBiberones = " + (dto.iNumeroBiberones == null ? "null" : dto.iNumeroBiberones.ToString()) +
                    ", @p_dCantidadAgua = " + (dto.nCantidadAgua == null ? "null" : dto.nCantidadAgua.ToString()) +
                    ", @p_dCantidadFormula = " + (dto.nCantidadFormula == null ? "null" : dto.nCantidadFormula.ToString()) + "";
                bool res = false;
                cmd.ExecuteNonQuery();
                res = true;
                return res;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - UPDATE_FORMULA_MODIFICADA_PROTEINAS : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Runs the delete procedure with no bound parameters, so the log text is just the
        /// procedure name. Returns true or throws.
        /// </summary>
        public bool DELETE_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormulaDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_DELETE_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = CommandType.StoredProcedure;

                sqlComand = SP_DELETE_FORMULA_MOD_PROT_SEG;
                bool res = false;
                cmd.ExecuteNonQuery();
                res = true;
                return res;
            }
            catch (SqlException e)
            {
                // If the SqlException arises before sqlComand is assigned, the logged call text is
                // empty.
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - DELETE_FORMULA_MOD_PROT_SEG : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
