/*
 * Loads six reference tables from the database and returns each as a list of
 * ExpPesoTallaTablaPeOmsDto. Each table has its own parameterless stored procedure. Every read
 * method takes the same path: build a command through the inherited GetNewCommand, run it as a
 * stored procedure, map each row's ten columns by position into a new DTO, close the reader and
 * return the list. The methods differ only in the procedure they call and in the field that
 * receives the first column: fCm for the 0 tables, fDias for the 2 tables and fMeses for the 5
 * tables. A SqlException is logged with the procedure name and then rethrown.
 */
using BELDETOR.Dto.Expediente.PesoTalla;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Logger;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.PesoTalla
{
    /// <summary>
    /// The class declares no fields of its own, and every method builds a fresh command and list.
    /// So the methods can be called in any order and more than once, and each call returns an
    /// independent list.
    /// </summary>
    public class ExpPesoTallaTablaOmsPeDao : AbstractDao
    {
        #region constantes

        /// <summary>
        /// Each constant is used twice in its method: once as the command text given to
        /// GetNewCommand and once as the text stored in msg for the error log. Renaming a procedure
        /// therefore needs a change only here.
        /// </summary>
        private const string USP_READ_TABLA_IMC_2H = "usp_ReadTablaImcH2";
        private const string USP_READ_TABLA_IMC_2M = "usp_ReadTablaImcM2";
        private const string USP_READ_TABLA_IMC_5H = "usp_ReadTablaImcH5";
        private const string USP_READ_TABLA_IMC_5M = "usp_ReadTablaImcM5";
        private const string USP_READ_TABLA_PESO_0H = "usp_ReadTablaPesoH0";
        private const string USP_READ_TABLA_PESO_0M = "usp_ReadTablaPesoM0";

        #endregion constantes

        /// <summary>
        /// The connection and transaction are handed to AbstractDao. Every command in this class
        /// comes from GetNewCommand, which is inherited from it.
        /// </summary>
        public ExpPesoTallaTablaOmsPeDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        //H0: Tabla de Hombres de Peso a Longitud/Talla
        public List<ExpPesoTallaTablaPeOmsDto> READ_TABLA_PESO_H0()
        {
            // msg stays empty until the command has been created. If GetNewCommand throws a
            // SqlException, the log entry has no procedure name; after that point it carries the
            // name.
            string msg = "";
            try
            {
                SqlCommand command = GetNewCommand(USP_READ_TABLA_PESO_0H);
                // With StoredProcedure, the command text is taken as a procedure name to call, not
                // as a SQL batch.
                command.CommandType = CommandType.StoredProcedure;
                msg = USP_READ_TABLA_PESO_0H;

                // Make SQL call
                SqlDataReader reader = command.ExecuteReader();
                // The list exists before the first Read, so a procedure that returns no rows gives
                // an empty list, never null.
                List<ExpPesoTallaTablaPeOmsDto> returnDtoList = new List<ExpPesoTallaTablaPeOmsDto>();
                // This first instance is never added to the list. The loop replaces it before any
                // use.
                ExpPesoTallaTablaPeOmsDto expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();

                while (reader.Read())
                {
                    // The ordinal restarts at 0 for every row. The ten assignments below consume
                    // ordinals 0 to 9 in order, so the procedure's column order must match them
                    // exactly. For example, the fifth column, ordinal 4, lands in fNormal1, and
                    // the last, ordinal 9, lands in fObesidad4.
                    int index = 0;
                    // Each row needs a new DTO. If one object were reused, the list would hold ten
                    // references to a single instance carrying only the last row's values.
                    expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();
                    // In the weight tables, ordinal 0 goes to fCm, and fDias and fMeses keep their
                    // default values.
                    expPesoTallaTablaOmsPe.fCm = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS4 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal1 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fIdeal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fSobrePeso2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad4 = DBNullToNotNull.GetFloat(reader, index++);
                    returnDtoList.Add(expPesoTallaTablaOmsPe);
                }
                // The reader is closed before returning so the connection can run another command.
                // Without multiple active result sets, a SqlConnection allows only one open
                // reader.
                reader.Close();
                return returnDtoList;
            }
            catch (SqlException ex)
            {
                // Only SqlException is caught. The log line joins the method label, the procedure
                // name in msg and the provider's message, and the exception is then rethrown so
                // the caller still sees the failure. Any other exception, such as one from reading
                // a column, leaves the method with no log entry.
                CommonLogger.EscribeLog("ExpPesoTallaTablaOmsPeDao - READ_TABLA_PESO_H0 : " + msg + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //M0: Tabla de Mujeres de Peso a Longitud/Talla
        public List<ExpPesoTallaTablaPeOmsDto> READ_TABLA_PESO_M0()
        {
            string msg = "";
            try
            {
                // The steps are the same as READ_TABLA_PESO_H0, run against the M0 procedure.
                // Ordinal 0 is again stored in fCm.
                SqlCommand command = GetNewCommand(USP_READ_TABLA_PESO_0M);
                command.CommandType = CommandType.StoredProcedure;
                msg = USP_READ_TABLA_PESO_0M;

                // Make SQL call
                SqlDataReader reader = command.ExecuteReader();
                List<ExpPesoTallaTablaPeOmsDto> returnDtoList = new List<ExpPesoTallaTablaPeOmsDto>();
                ExpPesoTallaTablaPeOmsDto expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();

                while (reader.Read())
                {
                    int index = 0;
                    expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();
                    expPesoTallaTablaOmsPe.fCm = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS4 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal1 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fIdeal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fSobrePeso2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad4 = DBNullToNotNull.GetFloat(reader, index++);
                    // Rows are added in the order the procedure returns them. This method applies
                    // no sorting or filtering.
                    returnDtoList.Add(expPesoTallaTablaOmsPe);
                }
                reader.Close();
                return returnDtoList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("ExpPesoTallaTablaOmsPeDao - READ_TABLA_PESO_M0 : " + msg + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //H2: Tabla de Hombres de Indice de Masa Corporal (IMC)
        public List<ExpPesoTallaTablaPeOmsDto> READ_TABLA_IMC_H2()
        {
            string msg = "";
            try
            {
                // The column layout matches the weight tables, except that ordinal 0 goes to
                // fDias.
                SqlCommand command = GetNewCommand(USP_READ_TABLA_IMC_2H);
                command.CommandType = CommandType.StoredProcedure;
                msg = USP_READ_TABLA_IMC_2H;

                // Make SQL call
                SqlDataReader reader = command.ExecuteReader();
                List<ExpPesoTallaTablaPeOmsDto> returnDtoList = new List<ExpPesoTallaTablaPeOmsDto>();
                ExpPesoTallaTablaPeOmsDto expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();

                while (reader.Read())
                {
                    int index = 0;
                    expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();
                    // In the 2 tables, callers must read the first value from fDias. fCm and
                    // fMeses keep their default values on these rows.
                    expPesoTallaTablaOmsPe.fDias = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS4 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal1 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fIdeal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fSobrePeso2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad4 = DBNullToNotNull.GetFloat(reader, index++);
                    returnDtoList.Add(expPesoTallaTablaOmsPe);
                }
                reader.Close();
                return returnDtoList;
            }
            catch (SqlException ex)
            {
                // Once the command exists, msg holds usp_ReadTablaImcH2, which identifies the
                // failing procedure in the log line.
                CommonLogger.EscribeLog("ExpPesoTallaTablaOmsPeDao - READ_TABLA_IMC_H0 : " + msg + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //M2: Tabla de Mujeres de Indice de Masa Corporal (IMC)
        public List<ExpPesoTallaTablaPeOmsDto> READ_TABLA_IMC_M2()
        {
            string msg = "";
            try
            {
                // The flow is the same as READ_TABLA_IMC_H2, run against the M2 procedure, with
                // ordinal 0 stored in fDias.
                SqlCommand command = GetNewCommand(USP_READ_TABLA_IMC_2M);
                command.CommandType = CommandType.StoredProcedure;
                msg = USP_READ_TABLA_IMC_2M;

                // Make SQL call
                SqlDataReader reader = command.ExecuteReader();
                List<ExpPesoTallaTablaPeOmsDto> returnDtoList = new List<ExpPesoTallaTablaPeOmsDto>();
                ExpPesoTallaTablaPeOmsDto expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();

                while (reader.Read())
                {
                    int index = 0;
                    expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();
                    expPesoTallaTablaOmsPe.fDias = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS4 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal1 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fIdeal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fSobrePeso2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad4 = DBNullToNotNull.GetFloat(reader, index++);
                    returnDtoList.Add(expPesoTallaTablaOmsPe);
                }
                // Because the reader is closed before returning, a caller can run the next table
                // read on the same connection straight away.
                reader.Close();
                return returnDtoList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("ExpPesoTallaTablaOmsPeDao - READ_TABLA_IMC_M0 : " + msg + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //H5: Tabla de Hombres de Indice de Masa Corporal (IMC)
        public List<ExpPesoTallaTablaPeOmsDto> READ_TABLA_IMC_H5()
        {
            string msg = "";
            try
            {
                // The flow is the same as the other reads, except that the first column goes to
                // fMeses.
                SqlCommand command = GetNewCommand(USP_READ_TABLA_IMC_5H);
                command.CommandType = CommandType.StoredProcedure;
                msg = USP_READ_TABLA_IMC_5H;

                // Make SQL call
                SqlDataReader reader = command.ExecuteReader();
                List<ExpPesoTallaTablaPeOmsDto> returnDtoList = new List<ExpPesoTallaTablaPeOmsDto>();
                ExpPesoTallaTablaPeOmsDto expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();

                while (reader.Read())
                {
                    int index = 0;
                    expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();
                    // In the 5 tables, ordinal 0 is stored in fMeses, and fCm and fDias keep their
                    // default values.
                    expPesoTallaTablaOmsPe.fMeses = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS4 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal1 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fIdeal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fSobrePeso2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad4 = DBNullToNotNull.GetFloat(reader, index++);
                    returnDtoList.Add(expPesoTallaTablaOmsPe);
                }
                reader.Close();
                return returnDtoList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("ExpPesoTallaTablaOmsPeDao - READ_TABLA_IMC_H5 : " + msg + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //M5: Tabla de Mujeres de Indice de Masa Corporal (IMC)
        public List<ExpPesoTallaTablaPeOmsDto> READ_TABLA_IMC_M5()
        {
            string msg = "";
            try
            {
                // The flow is the same as READ_TABLA_IMC_H5, run against the M5 procedure, with
                // ordinal 0 stored in fMeses.
                SqlCommand command = GetNewCommand(USP_READ_TABLA_IMC_5M);
                command.CommandType = CommandType.StoredProcedure;
                msg = USP_READ_TABLA_IMC_5M;

                // Make SQL call
                SqlDataReader reader = command.ExecuteReader();
                List<ExpPesoTallaTablaPeOmsDto> returnDtoList = new List<ExpPesoTallaTablaPeOmsDto>();
                ExpPesoTallaTablaPeOmsDto expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();

                while (reader.Read())
                {
                    int index = 0;
                    expPesoTallaTablaOmsPe = new ExpPesoTallaTablaPeOmsDto();
                    expPesoTallaTablaOmsPe.fMeses = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS4 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fEmaciacionS2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal1 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fIdeal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fNormal = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fSobrePeso2 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad3 = DBNullToNotNull.GetFloat(reader, index++);
                    expPesoTallaTablaOmsPe.fObesidad4 = DBNullToNotNull.GetFloat(reader, index++);
                    returnDtoList.Add(expPesoTallaTablaOmsPe);
                }
                // The reader is closed only on the success path; the catch block below only logs
                // and rethrows.
                reader.Close();
                return returnDtoList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("ExpPesoTallaTablaOmsPeDao - READ_TABLA_IMC_M5 : " + msg + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
