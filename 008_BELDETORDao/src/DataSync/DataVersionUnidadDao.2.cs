/*
 * Maintains DataVersionUnidad records through stored procedures. The methods update a version
 * range with its parameter text, detect and delete a reload marker, list version rows, count
 * server rows and send a version command. All commands come from the base class, and there is no
 * try/catch, so every exception reaches the caller. INSERT_VERSION builds SQL text that the
 * procedure receives as a parameter, and it escapes quotes for two levels of string literal.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.DataCompendio;
using BELDETOR.Dto.DataSync;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.DataSync
{
    public class DataVersionUnidadDao : AbstractDao
    {
        private const string SP_UPDATE_CLIENTESERVERSYNC = "usp_UpdateDataVersionUnidad";
        private const string SP_GET_DETECTA_PROCESO_RELOAD = "usp_ReadDataVersionUnidadCta";
        private const string SP_DELETE_REGISTRO_BANDERA_RELOAD = "usp_DeleteDataVersionUnidad";
        private const string SP_SEARCH_VERSION_UNIDAD = "usp_ReadDataVersionUnidad";
        private const string SP_COUNT_NUMERO_REGISTROS = "usp_ReadDataVersionUnidadServer";
        private const string SP_INSERT_VERSION = "usp_CreateDataVersion";
        public DataVersionUnidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Sends the start and end version numbers and the sParametros text. It returns true after
        /// execution, whatever the affected-row count.
        /// </summary>
        public bool UPDATE_CLIENTESERVERSYNC(DataVersionUnidadExtendedDto dto)
        {
            string str = "";
            SqlCommand newCommand = base.GetNewCommand("usp_UpdateDataVersionUnidad");
            newCommand.CommandType = CommandType.StoredProcedure;
            newCommand.Parameters.Add(base.NewInputParameter("@p_iVersionIni", SqlDbType.Int, dto.iVersionIni));
            newCommand.Parameters.Add(base.NewInputParameter("@p_iVersionFin", SqlDbType.Int, dto.iVersionFin));
            newCommand.Parameters.Add(base.NewInputParameter("@p_cParametros", SqlDbType.VarChar, dto.sParametros));
            str = string.Concat(new object[] { "usp_UpdateDataVersionUnidad @p_iVersionIni = ", dto.iVersionIni, ", @p_iVersionFin = ", dto.iVersionFin, ", @p_cParametros = ", (dto.sParametros == null ? "null" : dto.sParametros) });
            bool flag = false;
            int num = newCommand.ExecuteNonQuery();
            flag = true;
            return flag;
        }

        /// <summary>
        /// Treats any positive scalar as a pending reload: 2 gives true and 0 gives false. No row
        /// gives a null scalar, which converts to 0 and also gives false. A value outside the Int16
        /// range makes Convert.ToInt16 throw OverflowException.
        /// </summary>
        public bool GET_DETECTA_PROCESO_RELOAD()
        {
            bool flag = false;
            SqlCommand newCommand = base.GetNewCommand("usp_ReadDataVersionUnidadCta");
            newCommand.CommandType = CommandType.StoredProcedure;
            int num = Convert.ToInt16(newCommand.ExecuteScalar());
            if (num > 0)
            {
                flag = true;
            }
            else
            {
                flag = false;
            }
            return flag;
        }

        public bool DELETE_REGISTRO_BANDERA_RELOAD()
        {
            SqlCommand newCommand = base.GetNewCommand("usp_DeleteDataVersionUnidad");
            newCommand.CommandType = CommandType.StoredProcedure;
            int num = newCommand.ExecuteNonQuery();
            bool flag = false;
            newCommand.ExecuteNonQuery();
            flag = true;
            return flag;
        }

        public DataView SEARCH_VERSION_UNIDAD(DataVersionUnidadDto dto)
        {
            string str = "";
            SqlCommand newCommand = base.GetNewCommand("usp_ReadDataVersionUnidad");
            newCommand.CommandType = CommandType.StoredProcedure;
            newCommand.Parameters.Add(base.NewInputParameter("@p_iRegis", SqlDbType.Int, dto.iVersion));
            str = "usp_ReadDataVersionUnidad @p_iRegis = " + dto.iVersion;
            DataView view = new DataView();
            SqlDataAdapter dataAdapter = new SqlDataAdapter(newCommand);
            DataSet dataSet = new DataSet();
            dataAdapter.Fill(dataSet);
            view = dataSet.Tables[0].DefaultView;
            return view;
        }

        /// <summary>
        /// Returns the procedure's scalar as a long, and no rows give 0.
        /// </summary>
        public long COUNT_NUMERO_REGISTROS()
        {
            SqlCommand newCommand = base.GetNewCommand("usp_ReadDataVersionUnidadServer");
            newCommand.CommandType = CommandType.StoredProcedure;
            long num = 0L;
            num = Convert.ToInt64(newCommand.ExecuteScalar());
            return num;
        }

        public bool INSERT_VERSION(DataVersionUnidadExtendedDto dto)
        {
            SqlCommand newCommand = base.GetNewCommand("usp_CreateDataVersion");
            newCommand.CommandType = CommandType.StoredProcedure;
            // The quotes around each value are doubled, and the text ends with a lone quote. The
            // statement is therefore valid SQL only after it is unwrapped from an enclosing string
            // literal, which is why the values need the two-level escaping of EscapeNested.
            dto.sComando.Append("Insert into BitacoraSincronizacion  values (2,GETDATE(),''" + EscapeNested(dto.sCveNumeroUnidad) + "'',''" + EscapeNested(dto.sCveDelegacion) + "'',''" + EscapeNested(dto.sCveEsquema) + "'',''" + EscapeNested(dto.sCveLocalidad) + "'',''" + "Version" + "'',''" + EscapeNested(dto.sVersion) + "'')'");
            newCommand.Parameters.Add(base.NewInputParameter("@p_cComando", SqlDbType.Text, dto.sComando.ToString()));
            newCommand.Parameters.Add(base.NewInputParameter("@p_nVersion", SqlDbType.VarChar, dto.sVersion));
            bool flag = false;
            int num = newCommand.ExecuteNonQuery();
            flag = true;
            return flag;
        }

        /// <summary>
        /// Quadruples each single quote. For example, A'B becomes A''''B, which reads as A''B
        /// inside the outer literal and as A'B in the inner insert. A null value stays null and is
        /// appended as empty text.
        /// </summary>
        private static string EscapeNested(string value)
        {
            return value == null ? null : value.Replace("'", "''''");
        }
    }
}
