/*
 * Reads and writes supplier catalog rows through stored procedures, mapping each result row to a
 * Pca_CatProveedorDto. Two methods serve a sync flow: one lists the rows the sync procedure
 * returns and the other marks a single key through the sync-update procedure. The rest list,
 * create, edit and enable or disable suppliers. Every method follows the same pattern: it builds a
 * command from a procedure name, adds parameters, keeps a readable queryString for the log and
 * runs the command. On SqlException it writes that string to CommonLogger and rethrows a plain
 * Exception.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Holds no state of its own beyond what AbstractDao keeps from the constructor, so several
    /// calls made in a row share one connection and transaction.
    /// </summary>
    public class Pca_CatProveedorDao : AbstractDao
    {
        /// <summary>
        /// Procedure pair for the sync flow: the read lists the rows to sync, and the update is
        /// called once per key.
        /// </summary>
        private const string SP_SEARCH_PCA_CAT_PROVEEDOR_SYNC = "usp_ReadSyncPca_CatProveedor";
        private const string SP_UPDATE_PCA_CAT_PROVEEDOR_SYNC = "usp_UpdateSyncPca_CatProveedor";
        private const string SP_SEARCH_PROVEEDORES = "usp_Pca_SearchProveedores";
        private const string SP_CREATE_PROVEEDOR = "usp_Pca_CreateProveedor";
        private const string SP_UPDATE_PROVEEDOR = "usp_Pca_UpdateProveedor";
        private const string SP_ENABLE_PROVEEDOR = "usp_Pca_EnableProveedor";
        /// <summary>
        /// The connection and transaction are only handed to AbstractDao; nothing here opens,
        /// commits, rolls back or closes them, so the caller owns their lifetime and the order of
        /// commit.
        /// </summary>
        public Pca_CatProveedorDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Returns an empty list when the procedure yields no rows; a failure surfaces only as the
        /// rethrown Exception.
        /// </summary>
        public List<Pca_CatProveedorDto> SEARCH_PCA_CAT_PROVEEDOR_SYNC()
        {
            // Starts empty so the catch block can always log it, even if the failure comes before
            // the name is assigned.
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PCA_CAT_PROVEEDOR_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                queryString = SP_SEARCH_PCA_CAT_PROVEEDOR_SYNC;

                // Columns are read by ordinal position, so the procedure must return them in
                // exactly the order of the assignments below.
                SqlDataReader dr = cmd.ExecuteReader();
                var lista = new List<Pca_CatProveedorDto>();
                while (dr.Read())
                {
                    Pca_CatProveedorDto proveedorDto;
                    // Advances one column per field: the supplier key is read at 0 and the seventh
                    // text field at 6, leaving 7 for the flag.
                    int columnIndex = 0;
                    proveedorDto = new Pca_CatProveedorDto();

                    proveedorDto.iCveCatProveedor = DBNullToNotNull.GetInt(dr, columnIndex++);
                    proveedorDto.cEmpresa = DBNullToNotNull.GetString(dr, columnIndex++);
                    proveedorDto.cRepresentante = DBNullToNotNull.GetString(dr, columnIndex++);
                    proveedorDto.cGiro = DBNullToNotNull.GetString(dr, columnIndex++);
                    proveedorDto.cRFC = DBNullToNotNull.GetString(dr, columnIndex++);
                    proveedorDto.cDomicilio = DBNullToNotNull.GetString(dr, columnIndex++);
                    proveedorDto.cCedEmpadronamiento = DBNullToNotNull.GetString(dr, columnIndex++);
                    // The last read does not increment, because index 7 is the final column and
                    // nothing reads after it.
                    proveedorDto.bEliminado = DBNullToNotNull.GetBool(dr, columnIndex);

                    lista.Add(proveedorDto);
                }
                // Reached only after the loop ends, so the reader is closed before the list goes
                // back to the caller.
                dr.Close();
                return lista;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("Pca_CatProveedorDao - SEARCH_PCA_CAT_PROVEEDOR_SYNC : " + queryString + " | Error: " + sqlEx.Message);
                // Only the message survives; the original SqlException type and stack trace are
                // not carried into the new Exception.
                throw new Exception(sqlEx.Message);
            }
        }

        /// <summary>
        /// Sends only the key of the given DTO, and no other fields. It returns true whenever
        /// ExecuteNonQuery completes, whatever row count it reports.
        /// </summary>
        public bool UPDATE_PCA_CAT_PROVEEDOR_SYNC(Pca_CatProveedorDto dto)
        {
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PCA_CAT_PROVEEDOR_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                // Uses the overload that sets SqlDbType.Int explicitly, while the other methods
                // pass values without a type.
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatProveedor", SqlDbType.Int, dto.iCveCatProveedor));               

                // Built only for logging, and it is the one method whose rethrown message also
                // carries this string.
                queryString = "usp_UpdateSyncPca_CatProveedor" + " " +
                    " @p_iCveCatProveedor = " + dto.iCveCatProveedor;
                var result = false;
                int numRowsAffected = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("Pca_CatProveedorDao - UPDATE_PCA_CAT_PROVEEDOR_SYNC : " + queryString + " | Error: " + sqlEx.Message);
                throw new Exception("Pca_CatProveedorDao - UPDATE_PCA_CAT_PROVEEDOR_SYNC : " + queryString + " | Error: " + sqlEx.Message);
            }
        }

        /// <summary>
        /// Unlike the sync read, this maps columns by name, so their order does not matter but the
        /// names must match. Convert.ToString turns a DBNull text column into an empty string. A
        /// DBNull in the key or in bEliminado makes Convert throw InvalidCastException, which this
        /// catch does not log.
        /// </summary>
        public List<Pca_CatProveedorDto> SEARCH_PROVEEDORES()
        {
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PROVEEDORES);
                cmd.CommandType = CommandType.StoredProcedure;
                queryString = SP_SEARCH_PROVEEDORES;

                SqlDataReader dr = cmd.ExecuteReader();
                var lista = new List<Pca_CatProveedorDto>();
                while (dr.Read())
                {
                    var proveedor = new Pca_CatProveedorDto
                    {
                        iCveCatProveedor = Convert.ToInt32(dr["iCveCatProveedor"]),
                        cEmpresa = Convert.ToString(dr["cEmpresa"]),
                        cRepresentante = Convert.ToString(dr["cRepresentante"]),
                        cGiro = Convert.ToString(dr["cGiro"]),
                        cRFC = Convert.ToString(dr["cRFC"]),
                        cDomicilio = Convert.ToString(dr["cDomicilio"]),
                        cCedEmpadronamiento = Convert.ToString(dr["cCedEmpadronamiento"]),
                        bEliminado = Convert.ToBoolean(dr["bEliminado"])
                    };
                    lista.Add(proveedor);
                }
                dr.Close();
                return lista;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("Pca_CatProveedorDao - SEARCH_PROVEEDORES : " + queryString + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }
        }

        /// <summary>
        /// Sends every field except the key, so any key for the new row must come from the
        /// procedure. True means only that no SqlException was raised.
        /// </summary>
        public bool INSERT_PROVEEDOR(Pca_CatProveedorDto proveedor)
        {
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_CREATE_PROVEEDOR);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cEmpresa", proveedor.cEmpresa));
                cmd.Parameters.Add(NewInputParameter("@p_cRepresentante", proveedor.cRepresentante));
                cmd.Parameters.Add(NewInputParameter("@p_cGiro", proveedor.cGiro));
                cmd.Parameters.Add(NewInputParameter("@p_cRFC", proveedor.cRFC));
                cmd.Parameters.Add(NewInputParameter("@p_cDomicilio", proveedor.cDomicilio));
                cmd.Parameters.Add(NewInputParameter("@p_cCedEmpadronamiento", proveedor.cCedEmpadronamiento));
                
                // Assembled after the parameters and before execution, so a failure logs the
                // values that were sent. A null field appears as nothing after its "=".
                queryString = "usp_Pca_CreateProveedor" + " " +
                    "  @p_cEmpresa = " + proveedor.cEmpresa +
                    "  @p_cRepresentante = " + proveedor.cRepresentante +
                    "  @p_cGiro = " + proveedor.cGiro +
                    "  @p_cRFC = " + proveedor.cRFC +
                    "  @p_cDomicilio = " + proveedor.cDomicilio +
                    "  @p_cCedEmpadronamiento = " + proveedor.cCedEmpadronamiento;

                // The returned row count is not checked, so an insert that affects no rows still
                // yields true.
                int numRowsAffected = cmd.ExecuteNonQuery();

                return true;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - CREATE_PROVEEDOR : " + queryString + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }
        }

        /// <summary>
        /// Sends the key to identify the row together with all six text fields, so any field left
        /// null in the DTO is passed as null too.
        /// </summary>
        public bool UPDATE_PROVEEDOR(Pca_CatProveedorDto proveedor)
        {
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PROVEEDOR);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatProveedor", proveedor.iCveCatProveedor));
                cmd.Parameters.Add(NewInputParameter("@p_cEmpresa", proveedor.cEmpresa));
                cmd.Parameters.Add(NewInputParameter("@p_cRepresentante", proveedor.cRepresentante));
                cmd.Parameters.Add(NewInputParameter("@p_cGiro", proveedor.cGiro));
                cmd.Parameters.Add(NewInputParameter("@p_cRFC", proveedor.cRFC));
                cmd.Parameters.Add(NewInputParameter("@p_cDomicilio", proveedor.cDomicilio));
                cmd.Parameters.Add(NewInputParameter("@p_cCedEmpadronamiento", proveedor.cCedEmpadronamiento));

                queryString = "usp_Pca_CreateProveedor" + " " +
                    "  @p_iCveCatProveedor = " + proveedor.iCveCatProveedor +
                    "  @p_cEmpresa = " + proveedor.cEmpresa +
                    "  @p_cRepresentante = " + proveedor.cRepresentante +
                    "  @p_cGiro = " + proveedor.cGiro +
                    "  @p_cRFC = " + proveedor.cRFC +
                    "  @p_cDomicilio = " + proveedor.cDomicilio +
                    "  @p_cCedEmpadronamiento = " + proveedor.cCedEmpadronamiento;

                int numRowsAffected = cmd.ExecuteNonQuery();

                return true;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - UPDATE_PROVEEDOR : " + queryString + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }
        }

        /// <summary>
        /// Passes the key and the new status to the enable procedure; the caller picks the
        /// direction with estatus.
        /// </summary>
        public bool CHANGE_ESTATUS_PROVEEDOR(int iCveCatProveedor, bool estatus)
        {
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_ENABLE_PROVEEDOR);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatProveedor", iCveCatProveedor));
                // The bool is passed untyped, and its type is left to the base class helper.
                cmd.Parameters.Add(NewInputParameter("@p_bEstatus", estatus));               

                // bool.ToString writes "True" or "False" into the log line.
                queryString = "usp_Pca_CreateProveedor" + " " +
                    "  @p_iCveCatProveedor = " + iCveCatProveedor +
                    "  @p_cEmpresa = " + estatus.ToString();

                int numRowsAffected = cmd.ExecuteNonQuery();

                return true;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - UPDATE_PROVEEDOR : " + queryString + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }
        }
        
    }
}
