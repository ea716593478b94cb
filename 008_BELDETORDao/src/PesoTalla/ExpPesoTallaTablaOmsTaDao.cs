/*
 * Loads four growth reference tables, each from its own stored procedure with no parameters, into
 * lists of ExpPesoTallaTablaTaOmsDto. The 0M pair stores the first column in iDias and the 61M
 * pair stores it in iMeses. All four then read the same nine float columns, from fBaja_Sev1
 * through fAlta2, in one fixed order. Each method builds its own command and reader, so the
 * methods need no call order and share no state beyond the connection and transaction given to
 * AbstractDao.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto.Expediente.PesoTalla;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.PesoTalla
{
    /// <summary>
    /// Description:	Class on data access Peso Talla.
    /// </summary> 
    public class ExpPesoTallaTablaOmsTaDao : AbstractDao
    {
        #region CONST
        /// <summary>
        /// These are the procedure names for the four tables. The code maps the first column of the
        /// two 0M results to iDias and the first column of the two 61M results to iMeses.
        /// </summary>
        private const string SP_READ_TA_H_0M = "usp_ReadTablaTallaH0";
        private const string SP_READ_TA_H_61M = "usp_ReadTablaTallaH61";
        private const string SP_READ_TA_M_0M = "usp_ReadTablaTallaM0";
        private const string SP_READ_TA_M_61M = "usp_ReadTablaTallaM61";
        #endregion

        #region METODOS
        /// <summary>
        /// constructor
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlTransaction"></param>
        public ExpPesoTallaTablaOmsTaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Metodo que obtiene tabla de creciemiento, niÒas de 0 a 60  meses
        /// </summary>
        /// <returns></returns>
        public List<ExpPesoTallaTablaTaOmsDto> READ_TABLA_TALLA_H_0M()
        {
            // Returns rows in the order the procedure yields them, or an empty list when it yields
            // none. Only a SqlException is logged and rethrown. Unlike the other three readers,
            // this one sets the log text only after the command is built.
            string _debugCommandText = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_READ_TA_H_0M);
                mySqlCommand.CommandType = CommandType.StoredProcedure;

                _debugCommandText = SP_READ_TA_H_0M;

                SqlDataReader read = mySqlCommand.ExecuteReader();
                List<ExpPesoTallaTablaTaOmsDto> _list = new List<ExpPesoTallaTablaTaOmsDto>();

                while (read.Read())
                {
                    // Each row gets a fresh DTO and an ordinal starting at 0. Column 0 goes to
                    // iDias, then columns 1 to 9 go to the nine float bands in the order listed,
                    // so any change to the procedure's select list must be mirrored here.
                    int _index = 0;
                    ExpPesoTallaTablaTaOmsDto _dto = new ExpPesoTallaTablaTaOmsDto();
                    _dto.iDias = DBNullToNotNull.GetInt(read, _index++);
                    _dto.fBaja_Sev1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fBaja_Sev2 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fBaja = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fIdeal = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal2 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal3 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fAlta1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fAlta2 = DBNullToNotNull.GetFloat(read, _index++);
                    _list.Add(_dto);
                }
                read.Close();
                return _list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("ExpPesoTallaTablaOmsDao - READ_TABLA_TALLA_H_0M : " + _debugCommandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Metodo que obtiene tabla de creciemiento, niÒos de 0 a 60  meses
        /// </summary>
        /// <returns></returns>
        public List<ExpPesoTallaTablaTaOmsDto> READ_TABLA_TALLA_M_0M()
        {
            // Uses the same mapping as the H_0M reader, with iDias first, but runs the M_0M
            // procedure. The list and a placeholder DTO are created before the try, so an empty
            // result returns that empty list.
            string _debugCommandText = "";
            List<ExpPesoTallaTablaTaOmsDto> _list = new List<ExpPesoTallaTablaTaOmsDto>();
            ExpPesoTallaTablaTaOmsDto _dto = new ExpPesoTallaTablaTaOmsDto();
            try
            {
                // Because the procedure name is recorded before GetNewCommand runs, a SqlException
                // raised while building or running the command is logged with that name.
                _debugCommandText = SP_READ_TA_M_0M;
                SqlCommand mySqlCommand = GetNewCommand(SP_READ_TA_M_0M);
                mySqlCommand.CommandType = CommandType.StoredProcedure;

                SqlDataReader read = mySqlCommand.ExecuteReader();

                while (read.Read())
                {
                    int _index = 0;
                    // A new instance is needed for each row. Reusing the one created above would
                    // add the same object repeatedly, and every list entry would end up equal to
                    // the last row.
                    _dto = new ExpPesoTallaTablaTaOmsDto();
                    _dto.iDias = DBNullToNotNull.GetInt(read, _index++);
                    _dto.fBaja_Sev1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fBaja_Sev2 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fBaja = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fIdeal = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal2 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal3 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fAlta1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fAlta2 = DBNullToNotNull.GetFloat(read, _index++);
                    _list.Add(_dto);
                }
                read.Close();
                return _list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(" ExpPesoTallaTablaOmsDao - READ_TABLA_TALLA_M_0M : " + _debugCommandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Metodo que obtiene tabla de creciemiento, niÒas de 61 a 216 meses
        /// </summary>
        /// <returns></returns>
        public List<ExpPesoTallaTablaTaOmsDto> READ_TABLA_TALLA_H_61M()
        {
            // Reads the H_61M table. It differs from the 0M readers only in storing column 0 in
            // iMeses instead of iDias.
            string _debugCommandText = "";
            List<ExpPesoTallaTablaTaOmsDto> _list = new List<ExpPesoTallaTablaTaOmsDto>();
            ExpPesoTallaTablaTaOmsDto _dto = new ExpPesoTallaTablaTaOmsDto();
            try
            {
                _debugCommandText = SP_READ_TA_H_61M;
                SqlCommand mySqlCommand = GetNewCommand(SP_READ_TA_H_61M);
                mySqlCommand.CommandType = CommandType.StoredProcedure;

                SqlDataReader read = mySqlCommand.ExecuteReader();

                while (read.Read())
                {
                    // Ordinal 0 is the month key. Ordinals 1 to 9 follow the same float order as
                    // every other table here: fBaja_Sev1, fBaja_Sev2, fBaja, fNormal1, fIdeal,
                    // fNormal2, fNormal3, fAlta1, fAlta2.
                    int _index = 0;
                    _dto = new ExpPesoTallaTablaTaOmsDto();
                    _dto.iMeses = DBNullToNotNull.GetInt(read, _index++);
                    _dto.fBaja_Sev1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fBaja_Sev2 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fBaja = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fIdeal = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal2 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal3 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fAlta1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fAlta2 = DBNullToNotNull.GetFloat(read, _index++);
                    _list.Add(_dto);
                }
                // A SqlConnection without MARS allows only one open reader at a time. Closing it
                // here lets the next command run on the same connection.
                read.Close();
                return _list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(" ExpPesoTallaTablaOmsDao - READ_TABLA_TALLA_H_61M : " + _debugCommandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Metodo que obtiene tabla de creciemiento, niÒos de 61 a 216 meses
        /// </summary>
        /// <returns></returns>
        public List<ExpPesoTallaTablaTaOmsDto> READ_TABLA_TALLA_M_61M()
        {
            // Reads the M_61M table with the same month-keyed mapping as READ_TABLA_TALLA_H_61M.
            // An empty result gives an empty list.
            string _debugCommandText = "";
            List<ExpPesoTallaTablaTaOmsDto> _list = new List<ExpPesoTallaTablaTaOmsDto>();
            ExpPesoTallaTablaTaOmsDto _dto = new ExpPesoTallaTablaTaOmsDto();
            try
            {
                _debugCommandText = SP_READ_TA_M_61M;
                SqlCommand mySqlCommand = GetNewCommand(SP_READ_TA_M_61M);
                mySqlCommand.CommandType = CommandType.StoredProcedure;

                SqlDataReader read = mySqlCommand.ExecuteReader();

                while (read.Read())
                {
                    int _index = 0;
                    // Creates a fresh object for each row, for the same reason as in the M_0M
                    // reader.
                    _dto = new ExpPesoTallaTablaTaOmsDto();
                    _dto.iMeses = DBNullToNotNull.GetInt(read, _index++);
                    _dto.fBaja_Sev1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fBaja_Sev2 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fBaja = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fIdeal = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal2 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fNormal3 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fAlta1 = DBNullToNotNull.GetFloat(read, _index++);
                    _dto.fAlta2 = DBNullToNotNull.GetFloat(read, _index++);
                    _list.Add(_dto);
                }
                read.Close();
                return _list;
            }
            catch (SqlException ex)
            {
                // The log label names ExpPesoTallaTablaOmsDao, not ExpPesoTallaTablaOmsTaDao, and
                // starts with a space, so search the logs by the method name.
                CommonLogger.EscribeLog(" ExpPesoTallaTablaOmsDao - READ_TABLA_TALLA_M_61M : " + _debugCommandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion        
    }
}
