using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.RecuperacionGuarderia
{
    /// <summary>
    /// Reads and updates the list of tables to send for a recovery request, and pulls the data of
    /// each listed table.
    /// </summary>
    public class RCG_TablaEnviarDao : AbstractDao
    {
        #region constantes
        private const string SP_READ_OBJECT = "usp_ReadObject";
        private const string SP_RADRCG_TABLAS_ENVIAR = "usp_ReadRCG_TablasEnviar";
        private const string SP_SEACH_TABLA_ENVIAR = "usp_ReadRCG_TablasEnviarProceso";
        private const string SP_GET_IDPROCESO = "usp_ReadRCG_TablasEnviarVerSolicitudes";
        private const string SP_UPDATE_RCGTABLAENVIARPROCESO = "usp_UpdateRCG_TablasEnviar";
        private const string SP_GET_ALL_TABLE = "usp_ReadProcesarTabla";
        #endregion

        public RCG_TablaEnviarDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }


        /// <summary>
        /// Verifica si existe en la base de datos la tabla indicada en el DTO
        /// </summary>
        /// <param name="dto">RCG_TablaEnviaDto con el nombre de la tabla a verificar</param>
        /// <returns>true si la tabla existe</returns>
        public bool EXIST_TABLE(RCG_TablaEnviaDto dto)
        {
            string msg = "";
            SqlCommand cmd = GetNewCommand(SP_READ_OBJECT);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cname", SqlDbType.VarChar , dto.sTabla));
            msg = "usp_ReadObject" + " @p_cname = " + (dto.sTabla == null ? "null" : dto.sTabla) ;
            bool resultado = false;

            // An empty result gives a null scalar, and Convert.ToBoolean turns null into false, so
            // a missing row reads as "table absent".
            resultado = Convert.ToBoolean(cmd.ExecuteScalar());
            return resultado;
        }

        #region SELECT

        /// <summary>
        /// Obtiene el número de solicitudes de la tabla de tablas a enviar
        /// </summary>
        /// <returns>Número de solicitudes</returns>
        public long COUNT_SOLICITUD()
        {
            SqlCommand command = GetNewCommand(SP_RADRCG_TABLAS_ENVIAR);
            command.CommandType = CommandType.StoredProcedure;

            long cuenta = 0;
            // Only the first column of the first row is used. A null result becomes 0 through
            // Convert.ToInt64.
            cuenta = Convert.ToInt64( command.ExecuteScalar());

            return cuenta;
        }

        /// <summary>
        /// Obtiene la lista de tablas a enviar en proceso
        /// </summary>
        /// <param name="dto">RCG_TablaEnviaDto</param>
        /// <returns>Lista de RCG_TablaEnviaDto con el nombre de cada tabla</returns>
        public List<RCG_TablaEnviaDto> SEARCH_TABLA_ENVIAR(RCG_TablaEnviaDto dto)
        {
            SqlCommand command = GetNewCommand(SP_SEACH_TABLA_ENVIAR);
            command.CommandType = CommandType.StoredProcedure;
            SqlDataReader reader = command.ExecuteReader();

            List<RCG_TablaEnviaDto> mylist = new List<RCG_TablaEnviaDto>();
            
            while (reader.Read())
            {
                // index restarts at 0 for each row, and only column 0 is read, so each DTO carries
                // just the table name.
                int i=0;
                RCG_TablaEnviaDto cb = new RCG_TablaEnviaDto();
                cb.sTabla = DBNullToNotNull.GetString(reader, i++);
                mylist.Add(cb);
            }
            // On a connection without MARS, the open reader blocks every other command, so it must
            // be closed before the next call on this connection.
            reader.Close();
            return mylist;
        }

        /// <summary>
        /// Obtiene el identificador del proceso de las solicitudes de tablas a enviar
        /// </summary>
        /// <returns>Identificador del proceso</returns>
        public string GET_IDPROCESO()
        {
            SqlCommand command = GetNewCommand(SP_GET_IDPROCESO);
            command.CommandType = CommandType.StoredProcedure;
            string resultado = "";
            // Convert.ToString turns a null or DBNull result into an empty string, so callers get
            // "" when the procedure returns no value.
            resultado = Convert.ToString(command.ExecuteScalar());          

            return resultado;
        }

        /// <summary>
        /// Actualiza registros en la tabla RCG_TablaEnviaDto de acuerdo a las condiciones insertadas
        /// los valores que recibe como parámetro
        /// </summary>
        /// <param name="dto">DTO con la información a actualizar / Llave de la tabla a actualizar</param>
        /// <returns>true al terminar la ejecución</returns>
        public bool UPDATE_RCGTABLAENVIARPROCESO(RCG_TablaEnviaDto dto)
        {
            string msg = "";
            SqlCommand cmd = GetNewCommand(SP_UPDATE_RCGTABLAENVIARPROCESO);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_uIdSolicitud", SqlDbType.VarChar, dto.sIdSolicitud));
            cmd.Parameters.Add(NewInputParameter("@p_ctabla", SqlDbType.VarChar, dto.sTabla));
            msg = "usp_UpdateRCG_TablasEnviar" + " @p_uIdSolicitud = " + (dto.sIdSolicitud == null ? "null" : dto.sIdSolicitud) + " @p_ctabla = " + (dto.sTabla == null ? "null" : dto.sTabla);
            bool resultado = false;

            int rowsAffected = cmd.ExecuteNonQuery();

            resultado = true;
            return resultado;
        }

        #region SELECT

        /// <summary>
        /// Obtiene los campos indicados de la tabla que recibe como parámetro
        /// </summary>
        /// <param name="tabla">DTO con el nombre de la tabla a consultar</param>
        /// <param name="campos">Campos a consultar</param>
        /// <returns>DataSet con la información de la tabla</returns>
        public DataSet GET_ALL_TABLE(RCG_TablaEnviaDto tabla, string campos)
        {
            string msg = "";
            SqlCommand command = GetNewCommand(SP_GET_ALL_TABLE);
            command.CommandType = CommandType.StoredProcedure;
            command.Parameters.Add(NewInputParameter("@p_cTabla", SqlDbType.VarChar, tabla.sTabla));
            command.Parameters.Add(NewInputParameter("@p_cCampos", SqlDbType.VarChar, campos));

            msg = "usp_ReadProcesarTabla" + " @p_cTabla = " + (tabla.sTabla == null ? "null" : tabla.sTabla) + " @p_cCampos = " + (campos == null ? "null" : campos);

            DataSet ds = new DataSet();
            SqlDataAdapter da = new SqlDataAdapter(command);
            try
            {
                // The DataTable added to ds is named after tabla.sTabla, so callers find it with
                // ds.Tables[tabla.sTabla].
                da.Fill(ds, tabla.sTabla);
            }
            catch (SqlException ex1)
            {
                // Callers see only DuplicateKeyException or GeneralSqlException here, never the
                // SqlException itself. Exceptions of other types pass through unchanged.
                if (isDuplicateKeyError(ex1))
                    throw new DuplicateKeyException("InsertDuplicado", "RCG_TablaEnviaDto  ");
                else
                    throw new GeneralSqlException("Ocurrio un error asociado a la base de datos");
            }
            return ds;
        }

        public string GET_IDSOLICITUD()
        {
            string resultado = "";
            // This is the same procedure as COUNT_SOLICITUD, but the first value is read as text
            // instead of a number, and "" is returned when there is none.
            SqlCommand command = GetNewCommand(SP_RADRCG_TABLAS_ENVIAR);
            command.CommandType = CommandType.StoredProcedure;
            resultado = Convert.ToString(command.ExecuteScalar());
            return resultado;
        }

        #endregion

        #endregion
    }
}
