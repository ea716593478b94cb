/*
 * Wraps a set of SQL Server stored procedures for person records: one-row lookups by CURP, list
 * searches, a monthly report, insert, update, delete, reactivation, CURP change, and a sync read
 * with its matching sync update. Every method follows the same path. It gets a command from the
 * inherited GetNewCommand, marks it as a stored procedure, adds input parameters from its
 * argument, and builds a readable commandText used only for logging. It then executes and copies
 * reader columns into DTO fields by position. No method opens, commits or rolls back anything, so
 * the connection and transaction given to the constructor are shared by every call and stay the
 * caller's to manage. On failure each method writes one log line with the method name, commandText
 * and error message, then throws.
 */
using BELDETOR.Dto.Personal;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;

namespace BELDETOR.Dao.Personal
{
    /// <summary>
    /// Proporciona metodos para la entidad Personal
    /// </summary>
    public class PersonalDao : AbstractDao
    {
        /// <summary>
        /// Stored procedure names, each used by the method of matching name below. Each must equal
        /// the procedure name in the database exactly. Most methods also repeat the name as a
        /// literal inside their commandText log string, so renaming a procedure means changing both
        /// the constant and that literal.
        /// </summary>
        private const string SP_GET_PERSONAL_DATOS_GENERALES = "usp_IpeReadPersonalDatosGrales";
        private const string SP_SEARCH_PERSONAL = "usp_IpeReadPersonalAll";
        private const string SP_UPDATE_PERSONAL = "usp_IpeUpdatePersonal";
        private const string SP_INSERT_PERSONAL = "usp_IpeCreatePersonal";
        private const string SP_DELETE_PERSONAL = "usp_IpeDeletePersonal";
        private const string SP_SEARCH_PERSONAL_CURP = "usp_IpeReadPersonalBusca";
        private const string SP_SEARCH_PERSONAL_REPORTE_BAJAS = "usp_IpeReadPersonalRptBajas";
        private const string SP_SEARCH_PERSONAL_HUELLA_POR_CURP = "usp_IpeReadPersonalHuellaCurp";
        private const string SP_GET_EXISTECURPNSS = "usp_ExisteCURPNSSIpe";
        private const string SP_GET_PERSONAL_CURP = "usp_IpeReadPersonalCurp";
        private const string SP_SEARCH_PERSONAL_BAJA = "usp_IpeReadPersonalBaja";
        private const string SP_SEARCH_PERSONAL_BAJA_CURP = "usp_IpeReadPersonalBajaBusca";
        private const string SP_UPDATE_ACTIVAR_PERSONAL = "usp_IpeUpdatePersonalBaja";
        private const string SP_UPDATE_CURP_PERSONAL = "usp_UpdateCambiaCURPPersonal";

        /// <summary>
        /// Used only by SEARCH_PERSONAL_BY_CAT, which takes a bare category key instead of a DTO.
        /// </summary>
        private const string SP_SEARCH_PERSONAL_CAT = "usp_SearchPersonalCategoria";


        /// <summary>
        /// Used by SEARCH_PERSONAL_SYNC and UPDATE_PERSONAL_SYNC. The sync read logs this constant
        /// itself as its commandText because it sends no parameters.
        /// </summary>
        private const string SP_SEARCH_PERSONAL_SYNC = "usp_ReadSyncPersonal";
        private const string SP_UPDATE_PERSONAL_SYNC = "usp_UpdateSyncPersonal";

        /// <summary>
        /// The connection and transaction go straight to AbstractDao. Every method here creates its
        /// command through GetNewCommand and never opens the connection or ends the transaction.
        /// The caller must therefore have the connection ready before calling, and must commit or
        /// roll back afterwards.
        /// </summary>
        public PersonalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        /// <summary>
        /// Obtiene datos generales del personal seleccionado
        /// </summary>
        /// <param name="dto">PerdonalDto</param>
        /// <returns>PersonalDto</returns>
        public BELDETOR.Dto.Personal.PersonalExtendedDto GET_PERSONAL_DATOS_GENERALES(BELDETOR.Dto.PersonalDto dto)
        {
            // This holds the text written to the log if the call fails. It is filled in before
            // execution so the catch block can show which call and values failed. If the failure
            // happens before the assignment, the log shows an empty command.
            string commandText = "";
            try
            {
                // Stays null unless the row-count check below finds exactly one row.
                BELDETOR.Dto.Personal.PersonalExtendedDto result = null;
                SqlCommand cmd = GetNewCommand(SP_GET_PERSONAL_DATOS_GENERALES);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // This log text prints "null" only when sCurp is null. An empty CURP prints as
                // nothing after the equals sign, unlike most methods here, which test
                // IsNullOrEmpty and print "null" for both cases.
                commandText = "usp_IpeReadPersonalDatosGrales @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                // Counts rows so the method can return a record only when the CURP matched exactly
                // one row.
                int countElements = 0;
                SqlDataReader sqlDataReader = cmd.ExecuteReader();
                // One DTO is created before the loop and overwritten by every row. With several
                // rows it ends up holding the last row's values, but the count check below then
                // discards it.
                BELDETOR.Dto.Personal.PersonalExtendedDto dtoTemp = new BELDETOR.Dto.Personal.PersonalExtendedDto();
                while (sqlDataReader.Read())
                {
                    // This index is reset for each row. Each getter below reads the column at
                    // indexResult and then advances it, so the statement order is the column order
                    // the procedure must return. Here sCurp is column 0, sNss column 1, and
                    // dFechaBaja column 30. Inserting, removing or swapping a line shifts every
                    // later field onto the wrong column.
                    int indexResult = 0;

                    dtoTemp.sCurp = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNss = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombre = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoPaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoMaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombreCompleto = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCveEstadoCivil = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescEstadoCivil = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCalle = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNumeroExterior = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNumeroInterior = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCodigoPostal = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sColonia = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    // Keys come with their descriptions. The entity key at column 13 is read as a
                    // 16-bit integer, and its description follows at column 14. The municipality
                    // key and description follow at columns 15 and 16.
                    dtoTemp.siCveEntidadFederativa = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sDescEntidadFederativa = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.siCveMunicipio = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sDescMunicipio = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sTelefono = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sTelefonoCelular = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCorreoElectronico = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    // Contract state, status and category are read as 16-bit integers here. When
                    // written back, UPDATE_PERSONAL sends them as TinyInt.
                    dtoTemp.siCveEstadoContrato = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sDescEstadoContrato = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.siEstatus = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.siCveCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sDescCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCveNumeroSala = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescSala = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCveTurno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sObservaciones = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    // The two dates are the last columns, 29 and 30. Any column the procedure adds
                    // after them is ignored unless a matching line is appended here.
                    dtoTemp.dFechaAlta = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(sqlDataReader, indexResult++);
                    dtoTemp.dFechaBaja = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(sqlDataReader, indexResult++);

                    ++countElements;
                }
                // Closed before the count check and return because the connection is shared.
                // Without multiple active result sets, an open reader blocks the next command on
                // the same connection.
                sqlDataReader.Close();

                // Exactly one row gives the filled DTO. Zero rows give null. Two or more rows also
                // give null; for example, a CURP stored twice makes countElements 2. A caller
                // receiving null therefore cannot tell "not found" from "more than one match".
                if (countElements == 1)
                {
                    result = dtoTemp;
                }
                else
                {
                    result = null;
                }
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                // Log line format is "PersonalDao - <method> : <commandText> | Error: <message>",
                // and the same pattern appears in every catch block of this class.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - GET_PERSONAL_DATOS_GENERALES : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Obtiene la lista de registros 
        /// </summary>
        /// <param name="dto">PerdonalDto</param>
        /// <returns>PersonalDto</returns>
        public List<BELDETOR.Dto.Personal.PersonalExtendedDto> SEARCH_PERSONAL(BELDETOR.Dto.Personal.PersonalExtendedDto dto)
        {
            string commandText = "";
            try
            {
                // No parameters are added, so the rows returned depend only on the procedure. The
                // dto argument does not shape the query.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL);
                cmd.CommandType = CommandType.StoredProcedure;

                SqlDataReader sqlDataReader = cmd.ExecuteReader();
                List<BELDETOR.Dto.Personal.PersonalExtendedDto> result = new List<BELDETOR.Dto.Personal.PersonalExtendedDto>();
                // Unlike the single-record lookups, each row gets its own new DTO, so list entries
                // are independent. An empty result set yields an empty list, never null.
                while (sqlDataReader.Read())
                {
                    BELDETOR.Dto.Personal.PersonalExtendedDto dtoTemp;
                    int indexResult = 0;
                    dtoTemp = new BELDETOR.Dto.Personal.PersonalExtendedDto();
                    // Seven columns in this order: CURP 0, given name 1, paternal surname 2,
                    // maternal surname 3, full name 4, NSS 5, observations 6. NSS comes after the
                    // names here, whereas in GET_PERSONAL_DATOS_GENERALES it is column 1.
                    dtoTemp.sCurp = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombre = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoPaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoMaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombreCompleto = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNss = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sObservaciones = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);

                    result.Add(dtoTemp);
                }
                sqlDataReader.Close();
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Actualiza la informacion de un personal
        /// </summary>
        /// <param name="dto">PerdonalDto</param>
        /// <returns>Bool</returns>
        public bool UPDATE_PERSONAL(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = "";
            try
            {
                // Every editable field is sent on each call, not only the ones the caller changed.
                // How the procedure treats a null or empty value is decided in the database, so a
                // partly filled DTO sends those gaps as they are.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PERSONAL);
                cmd.CommandType = CommandType.StoredProcedure;

                // The CURP is sent like any other field here. Replacing one CURP with another goes
                // through UPDATE_CURP_PERSONAL, which takes the old and new values separately.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNss", SqlDbType.Char, dto.sNss));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                // Named @p_cCveEstadoCivil here, while INSERT_PERSONAL names the same value
                // @p_iCveEstadoCivil. Each name must match the parameter declared by its own
                // procedure, or SQL Server rejects the call.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCveEstadoCivil", SqlDbType.Char, dto.sCveEstadoCivil));

                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCodigoPostal", SqlDbType.Char, dto.sCodigoPostal));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                // Entity and municipality keys go as SmallInt, which holds -32768 to 32767. This
                // matches the 16-bit reads used when these keys are loaded.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));

                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cTelefonoCelular", SqlDbType.VarChar, dto.sTelefonoCelular));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                // Contract state, status and category are declared TinyInt, which holds only 0 to
                // 255. These values are read back with GetInt16 elsewhere in this class, so a key
                // above 255, such as 300, cannot be carried by this parameter type.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveEstadoContrato", SqlDbType.TinyInt, dto.siCveEstadoContrato));
                // The status is sent on update only. INSERT_PERSONAL passes no status parameter.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.siEstatus));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveCategoria", SqlDbType.TinyInt, dto.siCveCategoria));
                // The room number goes as VarChar and the shift code as Char, following the
                // procedure's declared types.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCveTurno", SqlDbType.Char, dto.sCveTurno));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                
                // This log text is built after the parameters and before execution. Strings that
                // are null or empty print "null", and nullable numbers without a value print
                // "null". For example, an empty sNumeroInterior logs "@p_cNumeroInterior = null"
                // even though its parameter was built from the empty string. Adding a parameter
                // above does not add it here; this text must be extended by hand.
                commandText = "usp_IpeUpdatePersonal @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) + ", @p_cNss = " + (string.IsNullOrEmpty(dto.sNss) ? "null" : dto.sNss)
                    + ", @p_cNombre = " + (string.IsNullOrEmpty(dto.sNombre) ? "null" : dto.sNombre)
                    + ", @p_cApellidoPaterno = " + (string.IsNullOrEmpty(dto.sApellidoPaterno) ? "null" : dto.sApellidoPaterno)
                    + ", @p_cApellidoMaterno = " + (string.IsNullOrEmpty(dto.sApellidoMaterno) ? "null" : dto.sApellidoMaterno)
                    + ", @p_cCveEstadoCivil = " + (string.IsNullOrEmpty(dto.sCveEstadoCivil) ? "null" : dto.sCveEstadoCivil.ToString())
                    + ", @p_cCalle = " + (string.IsNullOrEmpty(dto.sCalle) ? "null" : dto.sCalle)
                    + ", @p_cNumeroExterior = " + (string.IsNullOrEmpty(dto.sNumeroExterior) ? "null" : dto.sNumeroExterior)
                    + ", @p_cNumeroInterior = " + (string.IsNullOrEmpty(dto.sNumeroInterior) ? "null" : dto.sNumeroInterior)
                    + ", @p_cCodigoPostal = " + (string.IsNullOrEmpty(dto.sCodigoPostal) ? "null" : dto.sCodigoPostal)
                    + ", @p_cColonia = " + (string.IsNullOrEmpty(dto.sColonia) ? "null" : dto.sColonia)
                    + ", @p_iCveEntidadFederativa = " + (!dto.siCveEntidadFederativa.HasValue ? "null" : dto.siCveEntidadFederativa.ToString())
                    + ", @p_iCveMunicipio = " + (!dto.siCveMunicipio.HasValue ? "null" : dto.siCveMunicipio.ToString())
                    + ", @p_cTelefono = " + (string.IsNullOrEmpty(dto.sTelefono) ? "null" : dto.sTelefono)
                    + ", @p_cTelefonoCelular = " + (string.IsNullOrEmpty(dto.sTelefonoCelular) ? "null" : dto.sTelefonoCelular)
                    + ", @p_cCorreoElectronico = " + (string.IsNullOrEmpty(dto.sCorreoElectronico) ? "null" : dto.sCorreoElectronico)
                    + ", @p_iCveEstadoContrato = " + (!dto.siCveEstadoContrato.HasValue ? "null" : dto.siCveEstadoContrato.ToString())
                    + ", @p_iCveEstatus = " + (!dto.siEstatus.HasValue ? "null" : dto.siEstatus.ToString())
                    + ", @p_iCveCategoria = " + (!dto.siCveCategoria.HasValue ? "null" : dto.siCveCategoria.ToString())
                    + ", @p_cCveNumeroSala = " + (string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala.ToString())
                    + ", @p_cCveTurno = " + (string.IsNullOrEmpty(dto.sCveTurno) ? "null" : dto.sCveTurno.ToString())
                    + ", @p_cObservaciones = " + (string.IsNullOrEmpty(dto.sObservaciones) ? "null" : dto.sObservaciones);
                
                bool result = false;

                // The affected-row count from ExecuteNonQuery is not checked. The method therefore
                // returns true whenever no exception is thrown, including when the CURP matched no
                // row.
                cmd.ExecuteNonQuery();
                
                result = true;
                
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - UPDATE_PERSONAL : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Verifica si existe una personal por datos general
        /// </summary>
        /// <param name="dto">PersonalDto</param>
        /// <returns>String</returns>
        public string GET_EXISTECURPNSS(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = string.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_EXISTECURPNSS);
                cmd.CommandType = CommandType.StoredProcedure;

                // NSS is added first and CURP second. The procedure decides what it reports for
                // the pair and returns that as a single value.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNss", SqlDbType.Char, dto.sNss));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                commandText = "usp_ExisteCURPNSSIpe @p_cNss = " + (dto.sNss == null ? "null" : dto.sNss)  + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                string strResult = string.Empty;
                // ExecuteScalar returns the first column of the first row, and ToString turns it
                // into the returned text. A database NULL arrives as DBNull, whose ToString is an
                // empty string. If the procedure returns no row at all, ExecuteScalar gives null
                // and ToString throws a NullReferenceException.
                strResult = cmd.ExecuteScalar().ToString();

                return strResult;
            }
            catch (System.Exception ex)
            {
                // Unlike most methods here, this block catches every exception type, so the
                // null-result case above is logged as well before it is thrown again.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - GET_EXISTECURPNSS : " + commandText + " | Error: " + ex.Message);
                throw (ex);
            }
        }
        /// <summary>
        /// Inserta personal por datos general
        /// </summary>
        /// <param name="dto">PerdonalDto</param>
        /// <returns>Bool</returns>
        public bool INSERT_PERSONAL(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = "";
            try
            {
                // Sends the same fields as UPDATE_PERSONAL except the status. The marital-status
                // parameter is named @p_iCveEstadoCivil, and both names must keep matching what
                // usp_IpeCreatePersonal declares.
                SqlCommand cmd = GetNewCommand(SP_INSERT_PERSONAL);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNss", SqlDbType.Char, dto.sNss));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveEstadoCivil", SqlDbType.Char, dto.sCveEstadoCivil));

                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCodigoPostal", SqlDbType.Char, dto.sCodigoPostal));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));

                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cTelefonoCelular", SqlDbType.VarChar, dto.sTelefonoCelular));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                // As in the update, contract state and category are TinyInt, so only keys from 0
                // to 255 fit.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveEstadoContrato", SqlDbType.TinyInt, dto.siCveEstadoContrato));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_iCveCategoria", SqlDbType.TinyInt, dto.siCveCategoria));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCveTurno", SqlDbType.Char, dto.sCveTurno));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));

                // This log text mirrors the parameters above. Null or empty strings and empty
                // nullable numbers print "null", so a blank and a missing value look the same in
                // the log.
                commandText = "usp_IpeCreatePersonal @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) + ", @p_cNss = " + (string.IsNullOrEmpty(dto.sNss) ? "null" : dto.sNss)
                    + ", @p_cNombre = " + (string.IsNullOrEmpty(dto.sNombre) ? "null" : dto.sNombre)
                    + ", @p_cApellidoPaterno = " + (string.IsNullOrEmpty(dto.sApellidoPaterno) ? "null" : dto.sApellidoPaterno)
                    + ", @p_cApellidoMaterno = " + (string.IsNullOrEmpty(dto.sApellidoMaterno) ? "null" : dto.sApellidoMaterno)
                    + ", @p_iCveEstadoCivil = " + (string.IsNullOrEmpty(dto.sCveEstadoCivil) ? "null" : dto.sCveEstadoCivil.ToString())
                    + ", @p_cCalle = " + (string.IsNullOrEmpty(dto.sCalle) ? "null" : dto.sCalle)
                    + ", @p_cNumeroExterior = " + (string.IsNullOrEmpty(dto.sNumeroExterior) ? "null" : dto.sNumeroExterior)
                    + ", @p_cNumeroInterior = " + (string.IsNullOrEmpty(dto.sNumeroInterior) ? "null" : dto.sNumeroInterior)
                    + ", @p_cCodigoPostal = " + (string.IsNullOrEmpty(dto.sCodigoPostal) ? "null" : dto.sCodigoPostal)
                    + ", @p_cColonia = " + (string.IsNullOrEmpty(dto.sColonia) ? "null" : dto.sColonia)
                    + ", @p_iCveEntidadFederativa = " + (!dto.siCveEntidadFederativa.HasValue ? "null" : dto.siCveEntidadFederativa.ToString())
                    + ", @p_iCveMunicipio = " + (!dto.siCveMunicipio.HasValue ? "null" : dto.siCveMunicipio.ToString())
                    + ", @p_cTelefono = " + (string.IsNullOrEmpty(dto.sTelefono) ? "null" : dto.sTelefono)
                    + ", @p_cTelefonoCelular = " + (string.IsNullOrEmpty(dto.sTelefonoCelular) ? "null" : dto.sTelefonoCelular)
                    + ", @p_cCorreoElectronico = " + (string.IsNullOrEmpty(dto.sCorreoElectronico) ? "null" : dto.sCorreoElectronico)
                    + ", @p_iCveEstadoContrato = " + (!dto.siCveEstadoContrato.HasValue ? "null" : dto.siCveEstadoContrato.ToString())
                    + ", @p_iCveCategoria = " + (!dto.siCveCategoria.HasValue ? "null" : dto.siCveCategoria.ToString())
                    + ", @p_cCveNumeroSala = " + (string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala.ToString())
                    + ", @p_cCveTurno = " + (string.IsNullOrEmpty(dto.sCveTurno) ? "null" : dto.sCveTurno.ToString())
                    + ", @p_cObservaciones = " + (string.IsNullOrEmpty(dto.sObservaciones) ? "null" : dto.sObservaciones);

                bool result = false;

                // Returns true whenever the procedure runs without an exception. A duplicate key
                // or other rejection raised by the database surfaces as a SqlException, which is
                // logged and thrown, never as false.
                cmd.ExecuteNonQuery();

                result = true;

                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - INSERT_PERSONAL : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Elimina personal por datos general
        /// </summary>
        /// <param name="dto">PerdonalDto</param>
        /// <returns>Bool</returns>
        public bool DELETE_PERSONAL(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = "";
            try
            {
                // Runs the delete procedure keyed on the CURP alone. Because the affected-row
                // count is ignored, a CURP that matches nothing still returns true.
                SqlCommand cmd = GetNewCommand(SP_DELETE_PERSONAL);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                commandText = "usp_IpeDeletePersonal @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                bool result = false;
                cmd.ExecuteNonQuery();
                
                result = true;
                
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - DELETE_PERSONAL : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Obtiene la lista de registros
        /// </summary>
        /// <param name="dto">PerdonalDto</param>
        /// <returns>PersonalDto</returns>
        public List<BELDETOR.Dto.Personal.PersonalExtendedDto> SEARCH_PERSONAL_CURP(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = "";
            try
            {
                // Four filters are sent: paternal surname, maternal surname, given name and CURP.
                // How null or empty filters combine, and whether they match partially, is decided
                // inside the procedure.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                // The CURP is sent as VarChar here, while the single-record lookups and updates
                // send it as Char.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.VarChar, dto.sCurp));
                commandText = "usp_IpeReadPersonalBusca @p_cApellidoPaterno = " + (string.IsNullOrEmpty(dto.sApellidoPaterno) ? "null" : dto.sApellidoPaterno)
                    + ", @p_cApellidoMaterno = " + (string.IsNullOrEmpty(dto.sApellidoMaterno) ? "null" : dto.sApellidoMaterno)
                    + ", @p_cNombre = " + (string.IsNullOrEmpty(dto.sNombre) ? "null" : dto.sNombre)
                    + ", @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                List<BELDETOR.Dto.Personal.PersonalExtendedDto> result = new List<BELDETOR.Dto.Personal.PersonalExtendedDto>();
                SqlDataReader sqlDataReader = cmd.ExecuteReader();

                while (sqlDataReader.Read())
                {
                    BELDETOR.Dto.Personal.PersonalExtendedDto dtoTemp;

                    int indexResult = 0;
                    dtoTemp = new BELDETOR.Dto.Personal.PersonalExtendedDto();
                    // Six columns per row: CURP 0, paternal surname 1, maternal surname 2, given
                    // name 3, category description 4, room description 5. Only descriptions come
                    // back, with no keys, so these entries cannot be passed to UPDATE_PERSONAL
                    // without loading the full record first.
                    dtoTemp.sCurp = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoPaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoMaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombre = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescSala = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);

                    result.Add(dtoTemp);
                }
                sqlDataReader.Close();
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_CURP : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Obtiene la lista de registros
        /// </summary>
        /// <param name="dto">PerdonalExtendedDto</param>
        /// <returns>PersonalDto</returns>
        public List<BELDETOR.Dto.Personal.PersonalExtendedDto> SEARCH_PERSONAL_REPORTE_BAJAS(BELDETOR.Dto.Personal.PersonalExtendedDto dto)
        {
            string commandText = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_REPORTE_BAJAS);
                cmd.CommandType = CommandType.StoredProcedure;
                // Month and year are passed as text from sMes and sAnio. Their expected format is
                // set by the procedure.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cMes", SqlDbType.VarChar, dto.sMes));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cAnio", SqlDbType.VarChar, dto.sAnio));
                commandText = "usp_IpeReadPersonalRptBajas @p_cMes = " + (string.IsNullOrEmpty(dto.sMes) ? "null" : dto.sMes)
                    + ", @p_cAnio = " + (string.IsNullOrEmpty(dto.sAnio) ? "null" : dto.sAnio);

                List<BELDETOR.Dto.Personal.PersonalExtendedDto> result = new List<BELDETOR.Dto.Personal.PersonalExtendedDto>();
                SqlDataReader sqlDataReader = cmd.ExecuteReader();

                while (sqlDataReader.Read())
                {
                    BELDETOR.Dto.Personal.PersonalExtendedDto dtoTemp;

                    int indexResult = 0;
                    dtoTemp = new BELDETOR.Dto.Personal.PersonalExtendedDto();
                    // Eight columns: full name 0, category description 1, room description 2, CURP
                    // 3, NSS 4, address as one text in sDomicilio 5, start date 6, end date 7.
                    // Unlike the other reads, the address arrives as a single field rather than
                    // split into street, number and postal code.
                    dtoTemp.sNombreCompleto = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescSala = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);

                    dtoTemp.sCurp = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNss = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDomicilio = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.dFechaAlta = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(sqlDataReader, indexResult++);
                    dtoTemp.dFechaBaja = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(sqlDataReader, indexResult++);

                    result.Add(dtoTemp);
                }
                sqlDataReader.Close();
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_REPORTE_BAJAS : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Obtiene la lista de registros 
        /// </summary>
        /// <param name="dto">PerdonalDto</param>
        /// <returns>PersonalDto</returns>
        public List<BELDETOR.Dto.Personal.PersonalExtendedDto> SEARCH_PERSONAL_HUELLA_POR_CURP(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = "";
            try
            {
                // Reads the same 31 columns in the same order as GET_PERSONAL_DATOS_GENERALES. The
                // difference is that every row becomes its own list entry, so several rows for one
                // CURP are all returned instead of collapsing to null.
                List<BELDETOR.Dto.Personal.PersonalExtendedDto> result = new List<BELDETOR.Dto.Personal.PersonalExtendedDto>();

                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_HUELLA_POR_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                commandText = "usp_IpeReadPersonalHuellaCurp @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);
                int countElements = 0;
                SqlDataReader sqlDataReader = cmd.ExecuteReader();
                while (sqlDataReader.Read())
                {
                    // A new DTO per row keeps each list entry separate. Reusing one object here
                    // would fill the list with references to the last row.
                    BELDETOR.Dto.Personal.PersonalExtendedDto dtoTemp = new BELDETOR.Dto.Personal.PersonalExtendedDto();
                    int indexResult = 0;

                    dtoTemp.sCurp = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNss = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombre = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoPaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoMaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombreCompleto = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCveEstadoCivil = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescEstadoCivil = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCalle = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNumeroExterior = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNumeroInterior = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCodigoPostal = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sColonia = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.siCveEntidadFederativa = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sDescEntidadFederativa = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.siCveMunicipio = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sDescMunicipio = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sTelefono = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sTelefonoCelular = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCorreoElectronico = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.siCveEstadoContrato = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sDescEstadoContrato = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.siEstatus = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.siCveCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sDescCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCveNumeroSala = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescSala = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCveTurno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sObservaciones = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.dFechaAlta = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(sqlDataReader, indexResult++);
                    dtoTemp.dFechaBaja = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(sqlDataReader, indexResult++);

                    result.Add(dtoTemp);
                }
                sqlDataReader.Close();
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_HUELLA_POR_CURP : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Obtiene datos personal por curp
        /// </summary>
        /// <param name="dto">PersonalDto</param>
        /// <returns>PersonalDto</returns>
        public BELDETOR.Dto.Personal.PersonalExtendedDto GET_PERSONAL_CURP(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = "";
            // Declared before the try and left null unless exactly one row is read.
            BELDETOR.Dto.Personal.PersonalExtendedDto result = null;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_PERSONAL_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                // CURP goes as VarChar for this lookup, unlike the Char used by
                // GET_PERSONAL_DATOS_GENERALES.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.VarChar, dto.sCurp));
                commandText = "usp_IpeReadPersonalCurp @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                SqlDataReader sqlDataReader = cmd.ExecuteReader();
                // As in GET_PERSONAL_DATOS_GENERALES, one DTO is reused for every row. The count
                // check decides whether it is returned.
                BELDETOR.Dto.Personal.PersonalExtendedDto dtoTemp = new BELDETOR.Dto.Personal.PersonalExtendedDto();
                int countRegister = 0;
                while (sqlDataReader.Read())
                {
                    int indexResult = 0;
                    // This procedure returns 24 columns carrying keys only, without descriptions,
                    // in a layout different from GET_PERSONAL_DATOS_GENERALES. CURP is 0, NSS 1,
                    // the names 2 to 4, marital key 5, address fields 6 to 10, entity and
                    // municipality keys 11 and 12, and phones and email 13 to 15.
                    dtoTemp.sCurp = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNss = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombre = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoPaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoMaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);

                    dtoTemp.sCveEstadoCivil = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCalle = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNumeroExterior = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNumeroInterior = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCodigoPostal = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sColonia = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.siCveEntidadFederativa = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.siCveMunicipio = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sTelefono = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sTelefonoCelular = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sCorreoElectronico = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);

                    // Contract state 16, status 17, category 18, room number 19, observations 20,
                    // start date 21, end date 22.
                    dtoTemp.siCveEstadoContrato = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.siEstatus = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.siCveCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoTemp.sCveNumeroSala = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sObservaciones = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.dFechaAlta = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(sqlDataReader, indexResult++);
                    dtoTemp.dFechaBaja = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(sqlDataReader, indexResult++);
                    
                    // The shift code is read last, at column 23, after the two dates. Moving this
                    // line above the dates would shift the date columns by one.
                    dtoTemp.sCveTurno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    
                    ++countRegister;
                }
                sqlDataReader.Close();

                // One row returns the record. Zero rows, or two or more rows for the same CURP,
                // return null.
                if (countRegister == 1) result = dtoTemp;
                else { result = null; }

                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - GET_PERSONAL_CURP : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Obtiene personal para baja
        /// </summary>
        /// <param name="dto">PerdonalExtendedDto</param>
        /// <returns>PersonalDto</returns>
        public List<BELDETOR.Dto.Personal.PersonalExtendedDto> SEARCH_PERSONAL_BAJA(BELDETOR.Dto.Personal.PersonalExtendedDto dto)
        {
            string commandText = "";
            try
            {
                // No parameters are added. The rows come back in the same seven-column layout that
                // SEARCH_PERSONAL reads.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                
                SqlDataReader sqlDataReader = cmd.ExecuteReader();
                List<BELDETOR.Dto.Personal.PersonalExtendedDto> result = new List<BELDETOR.Dto.Personal.PersonalExtendedDto>();
                while (sqlDataReader.Read())
                {
                    BELDETOR.Dto.Personal.PersonalExtendedDto dtoTemp;
                    int indexResult = 0;
                    dtoTemp = new BELDETOR.Dto.Personal.PersonalExtendedDto();
                    // Column order: CURP 0, given name 1, paternal surname 2, maternal surname 3,
                    // full name 4, NSS 5, observations 6.
                    dtoTemp.sCurp = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombre = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoPaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoMaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombreCompleto = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNss = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sObservaciones = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);

                    result.Add(dtoTemp);
                }
                sqlDataReader.Close();
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_BAJA : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Obtiene personal para baja por curp
        /// </summary>
        /// <param name="dto">PerdonalDto</param>
        /// <returns>PersonalDto</returns>
        public List<BELDETOR.Dto.Personal.PersonalExtendedDto> SEARCH_PERSONAL_BAJA_CURP(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_BAJA_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                // Same four filters and types as SEARCH_PERSONAL_CURP, sent to the procedure that
                // searches this other group of records.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.VarChar, dto.sCurp));
                // Here the given name is tested with == null, so an empty name logs as blank,
                // while the other three filters log "null" for both null and empty.
                commandText = "usp_IpeReadPersonalBajaBusca @p_cApellidoPaterno = " + (string.IsNullOrEmpty(dto.sApellidoPaterno) ? "null" : dto.sApellidoPaterno)
                    + ", @p_cApellidoMaterno = " + (string.IsNullOrEmpty(dto.sApellidoMaterno) ? "null" : dto.sApellidoMaterno)
                    + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                    + ", @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                List<BELDETOR.Dto.Personal.PersonalExtendedDto> result = new List<BELDETOR.Dto.Personal.PersonalExtendedDto>();
                SqlDataReader sqlDataReader = cmd.ExecuteReader();

                while (sqlDataReader.Read())
                {
                    BELDETOR.Dto.Personal.PersonalExtendedDto dtoTemp;

                    int indexResult = 0;
                    dtoTemp = new BELDETOR.Dto.Personal.PersonalExtendedDto();
                    // Same six-column layout as SEARCH_PERSONAL_CURP: CURP, both surnames, given
                    // name, category description, room description.
                    dtoTemp.sCurp = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoPaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sApellidoMaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sNombre = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoTemp.sDescSala = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);                   

                    result.Add(dtoTemp);
                }
                sqlDataReader.Close();
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_BAJA_CURP : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Activa un personal
        /// </summary>
        /// <param name="dto">PerdonalDto</param>
        /// <returns>Bool</returns>
        public bool UPDATE_ACTIVAR_PERSONAL(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = "";
            try
            {
                // Calls usp_IpeUpdatePersonalBaja with the CURP as its only argument. It returns
                // true whenever no exception is thrown, whether or not a row changed.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_ACTIVAR_PERSONAL);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                commandText = "usp_IpeUpdatePersonalBaja @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                bool result = false;
                cmd.ExecuteNonQuery();
                result = true;

                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - UPDATE_ACTIVAR_PERSONAL : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Actualiza la Curp de un personal
        /// </summary>
        /// <param name="dto">PerdonalExtendedDto</param>
        /// <returns>Bool</returns>
        public bool UPDATE_CURP_PERSONAL(BELDETOR.Dto.Personal.PersonalExtendedDto dto)
        {
            string commandText = string.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_CURP_PERSONAL);
                cmd.CommandType = CommandType.StoredProcedure;

                // The current CURP is read from sCurp and the replacement from sCURPPersonal, so
                // the caller must fill both fields on the same DTO. For example, sCurp holds the
                // value stored today and sCURPPersonal the one to store. Swapping them would send
                // the replacement as the old value.
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurpVieja", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_cCurpNueva", SqlDbType.Char, dto.sCURPPersonal));
                commandText = "usp_UpdateCambiaCURPPersonal @p_cCurpVieja = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp)
                    + ", @p_cCurpNueva = " + (string.IsNullOrEmpty(dto.sCURPPersonal) ? "null" : dto.sCURPPersonal);

                // True only means the procedure ran without a SqlException. The affected-row count
                // is not checked.
                bool result = false;
                cmd.ExecuteNonQuery();
                result = true;

                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - UPDATE_CURP_PERSONAL : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Lists people for one category key, sent as SmallInt. Because the key arrives as a short,
        /// no DTO or null handling is involved.
        /// </summary>
        public List<BELDETOR.Dto.Personal.PersonalExtendedDto> SEARCH_PERSONAL_BY_CAT(short iCveCategoria)
        {
            string commandText = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_CAT);
                cmd.CommandType = CommandType.StoredProcedure;                
                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@p_icveCategoria", SqlDbType.SmallInt, iCveCategoria));

                List<BELDETOR.Dto.Personal.PersonalExtendedDto> result = new List<BELDETOR.Dto.Personal.PersonalExtendedDto>();
                // This reader is closed before the method returns, so the connection can run
                // another command afterwards.
                SqlDataReader sqlDataReader = cmd.ExecuteReader();

                while (sqlDataReader.Read())
                {
                    int indexResult = 0;
                    // Object initializer members are evaluated in written order, so columns 0 to 3
                    // fill the CURP, both surnames and the given name. The CURP is stored in
                    // sCURPPersonal, not sCurp, so callers must read that field. The category at
                    // column 4 is read without advancing the index; any field added after it needs
                    // indexResult++ on this read first.
                    BELDETOR.Dto.Personal.PersonalExtendedDto dtoTemp = new BELDETOR.Dto.Personal.PersonalExtendedDto
                    {
                        sCURPPersonal = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++),
                        sApellidoPaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++),
                        sApellidoMaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++),
                        sNombre = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++),
                        siCveCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetSmallInt(sqlDataReader, indexResult)
                    };
                    
                    result.Add(dtoTemp);
                }
                sqlDataReader.Close();
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_BY_CAT : " + commandText + " | Error: " + ex.Message);
                // The SqlException is replaced by a plain Exception holding only its message.
                // Callers must catch Exception, not SqlException, to handle this failure, and the
                // SQL error number does not travel with it.
                throw new Exception(ex.Message);
            }
        }
        
        /// <summary>
        /// Obtiene la lista de registros 
        /// </summary>
        /// <returns>PersonalDto</returns>
        public List<BELDETOR.Dto.PersonalDto> SEARCH_PERSONAL_SYNC()
        {
            string commandText = string.Empty;

            // The command is created before the try block, so a failure here is not written to
            // this method's log line.
            SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;
            commandText = SP_SEARCH_PERSONAL_SYNC;

            int countRegister = 0;
            // Declared outside the try so the finally block can see it and close it on both the
            // success and error paths.
            SqlDataReader sqlDataReader = null;
            try
            {
                sqlDataReader = cmd.ExecuteReader();

                BELDETOR.Dto.PersonalDto dtoTemp = new BELDETOR.Dto.PersonalDto();
                List<BELDETOR.Dto.PersonalDto> result = new List<BELDETOR.Dto.PersonalDto>();
                // Returns the base PersonalDto type, not the extended one, with a new object per
                // row. An empty result gives an empty list.
                while (sqlDataReader.Read())
                {
                    BELDETOR.Dto.PersonalDto dtoPersonal;
                    int indexResult = 0;

                    dtoPersonal = new BELDETOR.Dto.PersonalDto();
                    // Twenty-three columns in order: CURP 0, NSS 1, given name 2, surnames 3 and
                    // 4, marital key 5, address fields 6 to 10, entity 11, municipality 12, phones
                    // and email 13 to 15, contract state 16, status 17, category 18, room 19,
                    // observations 20, shift 21, send flag 22.
                    dtoPersonal.sCurp = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sNss = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sNombre = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sApellidoPaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sApellidoMaterno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sCveEstadoCivil = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sCalle = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sNumeroExterior = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sNumeroInterior = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sCodigoPostal = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sColonia = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    // Entity and municipality are read with GetSmallInt here, while the
                    // neighbouring key columns use GetInt16.
                    dtoPersonal.siCveEntidadFederativa = BELDETOR.Framework.Util.DBNullToNotNull.GetSmallInt(sqlDataReader, indexResult++);
                    dtoPersonal.siCveMunicipio = BELDETOR.Framework.Util.DBNullToNotNull.GetSmallInt(sqlDataReader, indexResult++);                    
                    dtoPersonal.sTelefono = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sTelefonoCelular = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sCorreoElectronico = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.siCveEstadoContrato = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoPersonal.siEstatus = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoPersonal.siCveCategoria = BELDETOR.Framework.Util.DBNullToNotNull.GetInt16(sqlDataReader, indexResult++);
                    dtoPersonal.sCveNumeroSala = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sObservaciones = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    dtoPersonal.sCveTurno = BELDETOR.Framework.Util.DBNullToNotNull.GetString(sqlDataReader, indexResult++);
                    // The send flag comes from the last column, 22, through GetBool.
                    dtoPersonal.bEnviar = BELDETOR.Framework.Util.DBNullToNotNull.GetBool(sqlDataReader, indexResult++);

                    result.Add(dtoPersonal);
                    countRegister++;
                }
                // The return value is computed before the finally block runs. The reader is closed
                // after the list is already complete, so closing it does not affect what the
                // caller receives.
                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_SYNC : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The null check covers the case where ExecuteReader threw before assigning the
                // reader. The IsClosed check skips a reader that is already closed.
                if(sqlDataReader != null && !sqlDataReader.IsClosed)
                    sqlDataReader.Close();
            }
        }

        public bool UPDATE_PERSONAL_SYNC(BELDETOR.Dto.PersonalDto dto)
        {
            string commandText = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PERSONAL_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(BELDETOR.Dao.AbstractDao.NewInputParameter("@pcCurp", SqlDbType.Char, dto.sCurp));
                commandText = "usp_UpdateSyncPersonal @pcCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);
                
                bool result = false;

                // Returns true whenever the procedure runs without error, regardless of how many
                // rows it touched.
                cmd.ExecuteNonQuery();
                result = true;

                return result;
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("PersonalDao - UPDATE_PERSONAL_SYNC : " + commandText + " | Error: " + ex.Message);
                // Throws a new plain Exception whose message repeats the full log line, including
                // the method name and commandText. Callers see the same text as the log but not
                // the SqlException type.
                throw new Exception("PersonalDao - UPDATE_PERSONAL_SYNC : " + commandText + " | Error: " + ex.Message);
            }
        }
    }
}
