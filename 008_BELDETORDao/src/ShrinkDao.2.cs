/*
 * Runs two maintenance operations on the transaction log of the BDSIAG database. SHRINKFILE goes
 * through the DAO's command factory, while REGENERAR_LDF opens its own connection and rebuilds the
 * log file in a given folder. Both return true on success, and both log and rethrow a
 * SqlException.
 */
using System;
using System.Configuration;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;

namespace BELDETOR.Dao
{
    public class ShrinkDao : AbstractDao
    {
        public ShrinkDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        public bool SHRINKFILE()
        {
            string log = "";
            try
            {
                // DBCC SHRINKFILE takes a logical file name and a target size in megabytes, so
                // this asks SQL Server to reduce BDSIAG_Log toward 1 MB.
                string SHRINK = "DBCC SHRINKFILE (BDSIAG_Log, 1);";
                
                SqlCommand cmd = GetNewCommand(SHRINK);
                cmd.CommandType = CommandType.Text;
                
                 // Set just before execution, so only a failure of the statement itself carries
                 // this phrase; a SqlException raised while building the command logs an empty
                 // text.
                 log = " Error al Realizar el Shrink de la Base de Datos";
                 bool lvok = false;
                 cmd.ExecuteNonQuery();
                
                
                lvok = true;

                return lvok;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ShrinkDao - ShrinkFile : " + log + " | Error: " + e.Message);
                throw e;
            }
        }

        public bool REGENERAR_LDF(string pathData)
        {
            string log = "";
            try
            {
                // The batch switches to master, puts BDSIAG in EMERGENCY state and rebuilds its
                // log at pathData plus \bdsiag.ldf. A null path becomes empty, and single quotes
                // are doubled so the path stays inside the N'...' literal, e.g. D:\Data gives
                // FileName = N'D:\Data\bdsiag.ldf'.
                string regenLDF = "USE master" + Environment.NewLine +
                                  "ALTER DATABASE BDSIAG SET EMERGENCY; " + Environment.NewLine +
                                  "ALTER DATABASE BDSIAG REBUILD LOG ON" + Environment.NewLine +
                                  "(NAME = N'BDSIAG_log'," + Environment.NewLine +
                                  "FileName = N'" + (pathData ?? "").Replace("'", "''") + "\\bdsiag.ldf')";


                // This connection is opened outside the DAO's shared connection and transaction,
                // because it must run against master and change the database state. Its connection
                // string is the appSettings value ConexionMaster of the program's .config, or else
                // the built-in one.
                string conexion = ConfigurationManager.AppSettings["ConexionMaster"];
                SqlConnection newConnection = new SqlConnection(String.IsNullOrEmpty(conexion) ? "Data Source = localhost\\BELDETOR;Initial Catalog = master; User ID = sa; Password = YOUR_PASSWORD" : conexion);

                newConnection.Open();

                SqlCommand cmd = new SqlCommand();
                cmd.Connection = newConnection;
                cmd.CommandType = CommandType.Text;
                cmd.CommandText = regenLDF;

                // As in SHRINKFILE, a SqlException thrown before this point, such as from Open, is
                // logged without this phrase.
                log = " Error al Realizar la reduccion del LDF de la Base de Datos";
                bool lvok = false;

                cmd.ExecuteNonQuery();

                lvok = true;

                return lvok;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ShrinkDao - REDUCIR_LDF : " + log + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
