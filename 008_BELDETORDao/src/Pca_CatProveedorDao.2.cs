/*
 * Reads and writes supplier catalog rows through stored procedures, mapping result rows into
 * Pca_CatProveedorDto objects. Each method builds its command with the inherited GetNewCommand,
 * switches it to stored-procedure mode, binds parameters, and executes it once; nothing in this
 * class opens the connection or commits. Each method also builds a strError text describing the
 * call, which is written to CommonLogger only when a SqlException is caught, before an exception
 * is thrown on. Write methods report true whenever execution returns and never check how many rows
 * changed.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
namespace BELDETOR.Dao
{
    /// <summary>
    /// Holds no state of its own beyond what AbstractDao keeps; the procedure names below are its
    /// only data.
    /// </summary>
    public class Pca_CatProveedorDao : AbstractDao
    {
        #region "Constants"
        /// <summary>
        /// The sync read returns supplier columns by position, and the sync update takes a single
        /// supplier key per call.
        /// </summary>
        private const string SP_SEARCH_PCA_CAT_PROVEEDOR_SYNC =
         "usp_ReadSyncPca_CatProveedor";
        private const string SP_UPDATE_PCA_CAT_PROVEEDOR_SYNC =
         "usp_UpdateSyncPca_CatProveedor";
        private const string SP_SEARCH_PROVEEDORES =
            "usp_Pca_SearchProveedores";
        private const string SP_CREATE_PROVEEDOR =
                       "usp_Pca_CreateProveedor";
        private const string SP_UPDATE_PROVEEDOR =
                       "usp_Pca_UpdateProveedor";
        private const string SP_ENABLE_PROVEEDOR =
                       "usp_Pca_EnableProveedor";
        #endregion
        #region "Constructors"
        /// <summary>
        /// The caller owns the connection and transaction passed to the base; this class never
        /// opens, closes, commits or rolls them back.
        /// </summary>
        public Pca_CatProveedorDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }
        #endregion

        #region "Public Methods"
        /// <summary>
        /// Maps columns by position, not by name, so the procedure must return them in exactly this
        /// order: iCveCatProveedor at index 0, then the six text fields at 1 to 6, and bEliminado
        /// at 7.
        /// </summary>
        public List<Pca_CatProveedorDto> SEARCH_PCA_CAT_PROVEEDOR_SYNC()
        {
            string strError = "";
            SqlCommand spSqlCommand = GetNewCommand(SP_SEARCH_PCA_CAT_PROVEEDOR_SYNC);
            spSqlCommand.CommandType = CommandType.StoredProcedure;
            strError = SP_SEARCH_PCA_CAT_PROVEEDOR_SYNC;
            // Declared outside the try so the finally block can close it whether reading succeeds
            // or throws.
            SqlDataReader oSqlReader = null;
            try
            {
                oSqlReader = spSqlCommand.ExecuteReader();
                List<Pca_CatProveedorDto> result = new List<Pca_CatProveedorDto>();
                while (oSqlReader.Read())
                {
                    Pca_CatProveedorDto item;
                    int iDbNumber = 0;

                    item = new Pca_CatProveedorDto();
                    item.iCveCatProveedor = DBNullToNotNull.GetInt(oSqlReader, iDbNumber++);
                    item.cEmpresa = DBNullToNotNull.GetString(oSqlReader, iDbNumber++);
                    item.cRepresentante = DBNullToNotNull.GetString(oSqlReader, iDbNumber++);
                    item.cGiro = DBNullToNotNull.GetString(oSqlReader, iDbNumber++);
                    item.cRFC = DBNullToNotNull.GetString(oSqlReader, iDbNumber++);
                    item.cDomicilio = DBNullToNotNull.GetString(oSqlReader, iDbNumber++);
                    item.cCedEmpadronamiento = DBNullToNotNull.GetString(oSqlReader, iDbNumber++);
                    // After seven post-increments iDbNumber is 7 here; it is not incremented again
                    // because this is the last column.
                    item.bEliminado = DBNullToNotNull.GetBool(oSqlReader, iDbNumber);
                    result.Add(item);
                }
                return result;
            }
            catch (SqlException sqlEx)
            {
                // Only SqlException is logged; any other exception type leaves the method without
                // a log entry.
                CommonLogger.EscribeLog("Pca_CatProveedorDao - SEARCH_PCA_CAT_PROVEEDOR_SYNC : " + strError + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
            finally
            {
                // Skipped when ExecuteReader itself threw, because the reader is still null then.
                if (oSqlReader != null && !oSqlReader.IsClosed)
                {
                    oSqlReader.Close();
                }
            }
        }
        /// <summary>
        /// Sends only the supplier key to the sync update procedure; no other field of the dto is
        /// used.
        /// </summary>
        public bool UPDATE_PCA_CAT_PROVEEDOR_SYNC(Pca_CatProveedorDto dto)
        {
            string strError = "";
            try
            {
                SqlCommand spSqlCommand = GetNewCommand(SP_UPDATE_PCA_CAT_PROVEEDOR_SYNC);
                spSqlCommand.CommandType = CommandType.StoredProcedure;

                spSqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatProveedor", System.Data.SqlDbType.Int, dto.iCveCatProveedor));
                strError = "usp_UpdateSyncPca_CatProveedor "
                           + " @p_iCveCatProveedor = " + (dto.iCveCatProveedor.ToString());
                bool result = false;
                // iAffectedRows is never inspected, so a key that matches no row still yields
                // true; false is never returned, and failures surface only as exceptions.
                int iAffectedRows = spSqlCommand.ExecuteNonQuery();
                result = true;

                return result;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("Pca_CatProveedorDao - UPDATE_PCA_CAT_PROVEEDOR_SYNC : " + strError + " | Error: " + sqlEx.Message);
                // The new exception's message includes the logged call text, so callers can see
                // which key failed; the SqlException is not attached as an inner exception.
                throw new Exception("Pca_CatProveedorDao - UPDATE_PCA_CAT_PROVEEDOR_SYNC : " + strError + " | Error: " + sqlEx.Message);
            }
        }
        /// <summary>
        /// Reads the same fields as the sync read, but by column name, so the column order is free
        /// while the names must match. Convert.ToString turns DBNull into an empty string, whereas
        /// Convert.ToInt32 and Convert.ToBoolean throw InvalidCastException on DBNull.
        /// </summary>
        public List<Pca_CatProveedorDto> SEARCH_PROVEEDORES()
        {
            string strError = "";
            try
            {
                SqlCommand spSqlCommand = GetNewCommand(SP_SEARCH_PROVEEDORES);
                spSqlCommand.CommandType = CommandType.StoredProcedure;

                strError = SP_SEARCH_PROVEEDORES;
                SqlDataReader reader = spSqlCommand.ExecuteReader();
                List<Pca_CatProveedorDto> list = new List<Pca_CatProveedorDto>();

                while (reader.Read())
                {
                    Pca_CatProveedorDto oPca_CatProveedor = new Pca_CatProveedorDto();
                    oPca_CatProveedor.iCveCatProveedor = Convert.ToInt32(reader["iCveCatProveedor"]);
                    oPca_CatProveedor.cEmpresa = Convert.ToString(reader["cEmpresa"]);
                    oPca_CatProveedor.cRepresentante = Convert.ToString(reader["cRepresentante"]);
                    oPca_CatProveedor.cGiro = Convert.ToString(reader["cGiro"]);
                    oPca_CatProveedor.cRFC = Convert.ToString(reader["cRFC"]);
                    oPca_CatProveedor.cDomicilio = Convert.ToString(reader["cDomicilio"]);
                    oPca_CatProveedor.cCedEmpadronamiento = Convert.ToString(reader["cCedEmpadronamiento"]);
                    oPca_CatProveedor.bEliminado = Convert.ToBoolean(reader["bEliminado"]);
                    list.Add(oPca_CatProveedor);
                }
                // The reader is closed here, after the last row is read and before the list is
                // returned.
                reader.Close();
                return list;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("Pca_CatProveedorDao - SEARCH_PROVEEDORES : " + strError + " | Error: " + sqlEx.Message);
                // Only the SQL message text survives; the error number and stack of the
                // SqlException are not passed on.
                throw new System.Exception(sqlEx.Message);
            }
        }
        
        /// <summary>
        /// Sends the six text fields; iCveCatProveedor and bEliminado from the dto are not sent,
        /// and no new key is read back.
        /// </summary>
        public bool INSERT_PROVEEDOR(Pca_CatProveedorDto proveedor)
        {
            string strError = "";
            try
            {
                SqlCommand spSqlCommand = GetNewCommand(SP_CREATE_PROVEEDOR);
                spSqlCommand.CommandType = CommandType.StoredProcedure;
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cEmpresa", proveedor.cEmpresa));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cRepresentante", proveedor.cRepresentante));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cGiro", proveedor.cGiro));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cRFC", proveedor.cRFC));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cDomicilio", proveedor.cDomicilio));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cCedEmpadronamiento", proveedor.cCedEmpadronamiento));
                // String concatenation treats a null field as empty, so a null cRFC shows as
                // "@p_cRFC = " followed by nothing.
                strError = "usp_Pca_CreateProveedor " +
                            "  @p_cEmpresa = " + (proveedor.cEmpresa) +
                            "  @p_cRepresentante = " + (proveedor.cRepresentante) +
                            "  @p_cGiro = " + (proveedor.cGiro) +
                            "  @p_cRFC = " + (proveedor.cRFC) +
                            "  @p_cDomicilio = " + (proveedor.cDomicilio) +
                            "  @p_cCedEmpadronamiento = " + (proveedor.cCedEmpadronamiento);

                // Returns true as soon as the procedure completes; the row count it reports is
                // discarded.
                spSqlCommand.ExecuteNonQuery();
                return true;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - CREATE_PROVEEDOR : " + strError + " | Error: " + sqlEx.Message);
                throw new System.Exception(sqlEx.Message);
            }
        }

        /// <summary>
        /// Binds the same six text fields as the insert, with the supplier key added first.
        /// </summary>
        public bool UPDATE_PROVEEDOR(Pca_CatProveedorDto proveedor)
        {
            string strError = "";
            try
            {
                SqlCommand spSqlCommand = GetNewCommand(SP_UPDATE_PROVEEDOR);
                spSqlCommand.CommandType = CommandType.StoredProcedure;
                spSqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatProveedor", proveedor.iCveCatProveedor));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cEmpresa", proveedor.cEmpresa));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cRepresentante", proveedor.cRepresentante));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cGiro", proveedor.cGiro));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cRFC", proveedor.cRFC));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cDomicilio", proveedor.cDomicilio));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_cCedEmpadronamiento", proveedor.cCedEmpadronamiento));
                strError = "usp_Pca_CreateProveedor " +
                            "  @p_iCveCatProveedor = " + (proveedor.iCveCatProveedor.ToString()) +
                            "  @p_cEmpresa = " + (proveedor.cEmpresa) +
                            "  @p_cRepresentante = " + (proveedor.cRepresentante) +
                            "  @p_cGiro = " + (proveedor.cGiro) +
                            "  @p_cRFC = " + (proveedor.cRFC) +
                            "  @p_cDomicilio = " + (proveedor.cDomicilio) +
                            "  @p_cCedEmpadronamiento = " + (proveedor.cCedEmpadronamiento);

                // As with the insert, a key that matches no row still returns true.
                spSqlCommand.ExecuteNonQuery();
                return true;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - UPDATE_PROVEEDOR : " + strError + " | Error: " + sqlEx.Message);
                throw new System.Exception(sqlEx.Message);
            }
        }

        /// <summary>
        /// Sends the key and the bool status to the enable procedure; the same call serves both
        /// values of estatus.
        /// </summary>
        public bool CHANGE_ESTATUS_PROVEEDOR(int iCveCatProveedor, bool estatus)
        {
            string strError = "";
            try
            {
                SqlCommand spSqlCommand = GetNewCommand(SP_ENABLE_PROVEEDOR);
                spSqlCommand.CommandType = CommandType.StoredProcedure;
                spSqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatProveedor", iCveCatProveedor));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_bEstatus", estatus));
                strError = "usp_Pca_CreateProveedor " +
                            "  @p_iCveCatProveedor = " + (iCveCatProveedor.ToString()) +
                            "  @p_cEmpresa = " + (estatus.ToString());

                // Returns true once the call completes, for either status value and whether or not
                // a row matched.
                spSqlCommand.ExecuteNonQuery();
                return true;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - UPDATE_PROVEEDOR : " + strError + " | Error: " + sqlEx.Message);
                throw new System.Exception(sqlEx.Message);
            }
        }
        #endregion
    }
}
