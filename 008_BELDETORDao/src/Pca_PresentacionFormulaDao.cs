/*
 * Reads, calculates, inserts, updates and deletes formula presentation rows, each method calling
 * one stored procedure through a command from AbstractDao.GetNewCommand. The two read methods send
 * the formula type from the dto and map rows by column position into
 * Pca_PresentacionFormulaExtendedDto. The write methods pass dto fields as typed input parameters
 * and report true once the procedure has run. Every method builds a readable copy of its call in
 * _sQuery only so that a SqlException can be logged with it before being rethrown to the caller,
 * who supplies the connection and transaction through the constructor.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_PresentacionFormulaDao : AbstractDao
    {
        #region Nombres Stored Procedure
        /// <summary>
        /// These are the procedure names used to build each command. The log strings in the read,
        /// insert and update methods repeat the names as literals, so a rename must change both
        /// places.
        /// </summary>
        private const string SP_SEARCH_FORMULA_MOD_PROT_SEG = "usp_Pca_ReadFormulaModProtSeg";
        private const string SP_SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG = "usp_Pca_ReadCalcularFormulaModProtSeg";
        private const string SP_INSERT_FORMULA_MOD_PROT_SEG = "usp_Pca_CreateFormulaModProtSeg";
        private const string SP_UPDATE_FORMULA_MOD_PROT_SEG = "usp_Pca_UpdateFormulaModProtSeg";
        private const string SP_DELETE_FORMULA_MOD_PROT_SEG = "usp_Pca_DeleteFormulaModProtSeg";
        #endregion
        #region Constructor
        public Pca_PresentacionFormulaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }
        #endregion

        #region "Metodos Consulta"

        #region Métodos Leer/Consultar
        /// <summary>
        /// Returns the stored formula presentations for one formula type, one dto per result row. A
        /// result with no rows gives an empty list, not null.
        /// </summary>
        public List<Pca_PresentacionFormulaExtendedDto> SEARCH_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormulaDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                #region "Parameters"
                cmd.Parameters.Add(NewInputParameter("@p_iTipoFormula", System.Data.SqlDbType.Int, dto.iTipoFormula));
                // With iTipoFormula = 2 the log text is 'usp_Pca_ReadFormulaModProtSeg
                // @p_iTipoFormula = 2'; a null type prints null.
                _sQuery = "usp_Pca_ReadFormulaModProtSeg @p_iTipoFormula = " +
                    (dto.iTipoFormula == null ? "null" : dto.iTipoFormula.ToString());

                #endregion

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_PresentacionFormulaExtendedDto> lstPca_PresentacionFormulaDto = new List<Pca_PresentacionFormulaExtendedDto>();
                Pca_PresentacionFormulaExtendedDto nuevo;
                while (dr.Read())
                {
                    // Reads go by position with i running 0 through 6 on each row. The procedure's
                    // select must list key, dish key, dish description, bottle count, water,
                    // formula and update date in exactly this order.
                    int i = 0;
                    nuevo = new Pca_PresentacionFormulaExtendedDto();
                    nuevo.iCvePresentacionFormula = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.iCveCatPlatillo = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.sDescPlatillo = DBNullToNotNull.GetString(dr, i++);
                    nuevo.iNumeroBiberones = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.nCantidadAgua = DBNullToNotNull.GetDecimal(dr, i++);
                    nuevo.nCantidadFormula = DBNullToNotNull.GetDecimal(dr, i++);
                    nuevo.dActualizacion = DBNullToNotNull.GetDateTime(dr, i++);
                    lstPca_PresentacionFormulaDto.Add(nuevo);
                }
                // Closes the reader so the shared connection can run its next command.
                dr.Close();
                return lstPca_PresentacionFormulaDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - SEARCH_FORMULA_MOD_PROT_SEG" + " : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs the calculation procedure for one formula type. Its rows carry five columns
        /// starting at the dish key, so iCvePresentacionFormula and dActualizacion stay unset on
        /// the returned dtos.
        /// </summary>
        public List<Pca_PresentacionFormulaExtendedDto> SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormulaDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                #region "Parameters"
                cmd.Parameters.Add(NewInputParameter("@p_iTipoFormula", System.Data.SqlDbType.Int, dto.iTipoFormula));
                _sQuery = "usp_Pca_ReadCalcularFormulaModProtSeg @p_iTipoFormula = " +
                    (dto.iTipoFormula == null ? "null" : dto.iTipoFormula.ToString());

                #endregion

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_PresentacionFormulaExtendedDto> lstPlaca_PresentacionFormulaExtendedDto = new List<Pca_PresentacionFormulaExtendedDto>();
                Pca_PresentacionFormulaExtendedDto nuevo;
                while (dr.Read())
                {
                    int i = 0;
                    nuevo = new Pca_PresentacionFormulaExtendedDto();
                    nuevo.iCveCatPlatillo = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.sDescPlatillo = DBNullToNotNull.GetString(dr, i++);
                    nuevo.iNumeroBiberones = DBNullToNotNull.GetInt(dr, i++);
                    nuevo.nCantidadAgua = DBNullToNotNull.GetDecimal(dr, i++);
                    nuevo.nCantidadFormula = DBNullToNotNull.GetDecimal(dr, i++);
                    // The result set has no formula type column, so the requested type is copied
                    // onto each row. This way every returned dto holds the type it was calculated
                    // for.
                    nuevo.iTipoFormula = dto.iTipoFormula;
                    lstPlaca_PresentacionFormulaExtendedDto.Add(nuevo);
                }

                dr.Close();
                return lstPlaca_PresentacionFormulaExtendedDto;
            }
            catch (SqlException ex)
            {
                // The log label here is the constant's name,
                // SP_SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG, rather than the method name. Keep this
                // in mind when searching the log.
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - SP_SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG" + " : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion

        #region Métodos Insertar/Actualizar/Eliminar
        /// <summary>
        /// Método para insertar un registro en la base de datos 
        /// </summary>
        /// <param name="dto">Dto con datos a insertar</param>
        public bool INSERT_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormulaDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // Sends formula type, dish key, bottle count, water and formula quantities. No
                // presentation key is sent, and none is read back.
                cmd.Parameters.Add(NewInputParameter("@p_iTipoFormula", System.Data.SqlDbType.Int, dto.iTipoFormula));
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", System.Data.SqlDbType.Int, dto.iCveCatPlatillo));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", System.Data.SqlDbType.Int, dto.iNumeroBiberones));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadAgua", System.Data.SqlDbType.Decimal, dto.nCantidadAgua));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadFormula", System.Data.SqlDbType.Decimal, dto.nCantidadFormula));

                // The log text lists each parameter in call order. For example, type 1, dish 40, 6
                // bottles, 120.5 water and 15 formula give '... @p_iTipoFormula = 1,
                // @p_iCveCatPlatillo = 40, @p_iNumeroBiberones = 6, @p_dCantidadAgua = 120.5,
                // @p_dCantidadFormula = 15'. Decimals print with the current culture's separator.
                _sQuery = "usp_Pca_CreateFormulaModProtSeg @p_iTipoFormula = " +
                    (dto.iTipoFormula == null ? "null" : dto.iTipoFormula.ToString()) + ", @p_iCveCatPlatillo = " +
                    (dto.iCveCatPlatillo == null ? "null" : dto.iCveCatPlatillo.ToString()) + ", @p_iNumeroBiberones = " +
                    (dto.iNumeroBiberones == null ? "null" : dto.iNumeroBiberones.ToString()) + ", @p_dCantidadAgua = " +
                    (dto.nCantidadAgua == null ? "null" : dto.nCantidadAgua.ToString()) + ", @p_dCantidadFormula = " +
                    (dto.nCantidadFormula == null ? "null" : dto.nCantidadFormula.ToString());

                // The result is true whenever ExecuteNonQuery returns, whatever the affected-row
                // count. A failure surfaces as an exception, never as false.
                bool salida = false;
                cmd.ExecuteNonQuery();
                salida = true;
                return salida;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - INSERT_FORMULA_MOD_PROT_SEG : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Updates one presentation chosen by iCvePresentacionFormula with a new type, bottle count
        /// and quantities. The dish key is not sent, so this method cannot change it.
        /// </summary>
        public bool UPDATE_FORMULA_MODIFICADA_PROTEINAS(Pca_PresentacionFormulaDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                #region "Parameters"
                cmd.Parameters.Add(NewInputParameter("@p_iCvePresentacionFormula", System.Data.SqlDbType.Int, dto.iCvePresentacionFormula));
                cmd.Parameters.Add(NewInputParameter("@p_iTipoFormula", System.Data.SqlDbType.Int, dto.iTipoFormula));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", System.Data.SqlDbType.Int, dto.iNumeroBiberones));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadAgua", System.Data.SqlDbType.Decimal, dto.nCantidadAgua));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadFormula", System.Data.SqlDbType.Decimal, dto.nCantidadFormula));

                _sQuery = "usp_Pca_UpdateFormulaModProtSeg @p_iCvePresentacionFormula = " +
                    (dto.iCvePresentacionFormula == null ? "null" : dto.iCvePresentacionFormula.ToString()) + ", @p_iTipoFormula = " +
                    (dto.iTipoFormula == null ? "null" : dto.iTipoFormula.ToString()) + ", @p_iNumeroBiberones = " +
                    (dto.iNumeroBiberones == null ? "null" : dto.iNumeroBiberones.ToString()) + ", @p_dCantidadAgua = " +
                    (dto.nCantidadAgua == null ? "null" : dto.nCantidadAgua.ToString()) + ", @p_dCantidadFormula = " +
                    (dto.nCantidadFormula == null ? "null" : dto.nCantidadFormula.ToString());

                #endregion

                bool salida = false;
                // The affected-row count is stored but does not affect the result, so an update
                // that matches no row still returns true.
                int num = cmd.ExecuteNonQuery();
                salida = true;
                return salida;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - UPDATE_FORMULA_MODIFICADA_PROTEINAS" + " : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs the delete procedure and returns true once it completes; errors propagate as in the
        /// other methods.
        /// </summary>
        public bool DELETE_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormulaDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_DELETE_FORMULA_MOD_PROT_SEG);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                _sQuery = SP_DELETE_FORMULA_MOD_PROT_SEG;
                bool salida = false;
                cmd.ExecuteNonQuery();
                salida = true;
                return salida;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PresentacionFormulaDao - DELETE_FORMULA_MOD_PROT_SEG" + " : " + _sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion
        #endregion //Fin Metodos Consulta
    }
}
