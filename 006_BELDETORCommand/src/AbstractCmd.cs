/*
 * Provides the base for database command objects. A subclass supplies PerformOperation and a few
 * flags, and Execute wraps it with connection setup, an optional transaction, optional opening and
 * closing of a database encryption key, and error collection. Connection settings are read once
 * from an encrypted conn.xml next to the entry assembly and kept in static fields shared by every
 * command in the process. A command either owns its connection, opening, committing or rolling
 * back and closing it inside Execute, or receives one from a caller who keeps that control. Errors
 * are gathered into an ExceptionList that Execute returns instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using System.Data.OleDb;

using System.Xml;
using System.IO;
using System.Reflection;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography;

namespace BELDETOR.Command
{
    /// <summary>
    /// Subclasses must answer IsTransactional with a value that does not depend on their own
    /// fields, because the base constructors call it before the subclass constructor body has run.
    /// </summary>
    public abstract class AbstractCmd
    {
        /// <summary>
        /// For an owned connection this is replaced by a new one in each Execute; a received
        /// connection is only used.
        /// </summary>
        protected SqlConnection sqlConnection;
        /// <summary>
        /// Stays null unless Execute begins it for an owned transactional command or a caller
        /// passes it in.
        /// </summary>
        protected SqlTransaction sqlTransaction;
        /// <summary>
        /// Shared by Execute and the Add...Error helpers. There is one list per command, so errors
        /// from repeated Execute calls accumulate in it.
        /// </summary>
        protected ExceptionList exceptionList;

        /// <summary>
        /// Holds the last key request built by OpenKey or CloseKey.
        /// </summary>
        private EncriptacionDto encriptacionDto;
	
        /// <summary>
        /// Subclass constructors that name no base constructor run this one. It calls
        /// GetConnection, so a missing or unreadable conn.xml surfaces here as a FatalException
        /// thrown to whoever creates the command, not through Execute.
        /// </summary>
        public AbstractCmd()
        {
            receivedConnection = false;
            sqlConnection = new SqlConnection(GetConnection());
            sqlTransaction = null;
            exceptionList = new ExceptionList();
        }

        /// <summary>
        /// For a non-transactional command that shares a caller's connection. Execute will not open
        /// it, close it or wrap it in a transaction.
        /// </summary>
        public AbstractCmd(SqlConnection sqlConnection)
        {
            if (IsTransactional())
                throw new FatalException("Construcción invalida de " + GetType().FullName);

            receivedConnection = true;
            this.sqlConnection = sqlConnection;
            sqlTransaction = null;
            exceptionList = new ExceptionList();
        }

        /// <summary>
        /// For a transactional command that joins a caller's transaction. Execute leaves commit,
        /// rollback and closing to the caller.
        /// </summary>
        public AbstractCmd(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        {
            if (!IsTransactional())
                throw new FatalException("Construcción invalida de " + GetName());
                                    
            receivedConnection = true;
            this.sqlConnection = sqlConnection;
            this.sqlTransaction = sqlTransaction;
            exceptionList = new ExceptionList();
        }
        
        protected abstract string GetName();
        /// <summary>
        /// Decides whether Execute begins, commits and rolls back its own transaction. The
        /// constructors also check it.
        /// </summary>
        protected abstract bool IsTransactional();
        /// <summary>
        /// When this returns false, PerformOperation is skipped and an owned transaction is rolled
        /// back.
        /// </summary>
        protected abstract bool IsValidInput();
        protected abstract string GetArgumentString();
        /// <summary>
        /// The return value matters only for owned transactional commands: true commits and false
        /// rolls back.
        /// </summary>
        protected abstract bool PerformOperation();

        /// <summary>
        /// True when a constructor received the connection. In that case Execute opens, begins,
        /// commits, rolls back and closes nothing.
        /// </summary>
        bool receivedConnection = false;

        /// <summary>
        /// Subclass constructors set this so that Execute opens the key before the operation and
        /// closes it afterwards.
        /// </summary>
        protected bool bIsEncrypted = false;
		
        /// <summary>
        /// Records a process error with an empty argument string. It appears in the list that
        /// Execute returns.
        /// </summary>
        public void AddProcessError(string errorCode)
        {
            exceptionList.Add(new ProcessException(errorCode,""));
        }

        /// <summary>
        /// Copies the params array into the list that ProcessException takes. With no extra
        /// arguments the list is empty.
        /// </summary>
        public void AddProcessError(string errorCode, params String[] errorArguments)
        {
            List<String> errorArgumentsList = new List<String>();
            foreach (String arg in errorArguments)
            {
                errorArgumentsList.Add(arg);
            }
            exceptionList.Add(new ProcessException(errorCode, errorArgumentsList));
        }	
        
        /// <summary>
        /// Records an input error with an empty code and the given description.
        /// </summary>
        public void AddValidationError(string descripcion)
        {
            exceptionList.Add(new InvalidInputException("", descripcion));
        }		

        /// <summary>
        /// Returns the shared exception list, where an empty list means no error was recorded. For
        /// an owned transactional command the order is: open the connection, begin the transaction,
        /// open the key, validate and perform, close the key, commit or roll back, close the
        /// connection.
        /// </summary>
        public ExceptionList Execute()
        {
            // Holds PerformOperation's result. It stays false if validation fails or an exception
            // is thrown before the operation returns, and that triggers the rollback in finally.
            bool bCleanRollback = false;
            // Stops finally from rolling back a second time after the explicit rollback below.
            bool bAlreadyRollbacked = false;
            // Tells finally that the key was already closed before the commit.
            bool bKeyClosed = false;

            try
            {
                if (!receivedConnection)
                {
                    // Replaces the connection built in the constructor, so every run of an owned
                    // command opens a fresh connection.
                    sqlConnection = new SqlConnection(GetConnection());
                    sqlConnection.Open();
                }
                if (IsTransactional() && !receivedConnection)
                {
                    sqlTransaction = sqlConnection.BeginTransaction();
                }

                // The key is opened after the transaction begins, so OpenKey's DAO receives that
                // transaction.
                if (bIsEncrypted)
                    OpenKey();

                if (IsValidInput())
                {
                    bCleanRollback = PerformOperation();
                }
                if (IsTransactional() & bCleanRollback)
                {
                }
                if (IsTransactional() && !receivedConnection)
                {
                    // Closes the key while the transaction is still live, before commit or
                    // rollback ends it.
                    if (bIsEncrypted)
                    {
                        CloseKey();
                        bKeyClosed = true;
                    }

                    if (bCleanRollback)
                    {
                        sqlTransaction.Commit();
                    }
                    else
                    {
                        sqlTransaction.Rollback();
                        bAlreadyRollbacked = true;
                    }
                }
                // On success the owned connection is closed here. finally closes it only if an
                // exception skipped this step.
                if ( !receivedConnection)
                {
                    sqlConnection.Close();
                }
            }
            catch (FatalException e)
            {
                exceptionList.Add(e);
            }
            catch (DuplicateKeyException e)
            {
                exceptionList.Add(e);
            }
            catch (ConcurrencyException e)
            {
                exceptionList.Add(e);
            }
            catch (InvalidInputException e)
            {
                CommonLogger.EscribeLog("AbstractCmd - InvalidInputException: " + e.Message);
                exceptionList.Add(e);
            }
            catch (ProcessException e)
            {
                exceptionList.Add(e);
            }
            catch (SqlException)
            {
                // The SqlException's details are dropped. Callers see only a generic error with
                // code 00 and Critical severity.
                exceptionList.Add(new GeneralSqlException("00", "Se produjo un error al accesar la base de datos", ExceptionSeverity.Critical));
            }
            catch (Exception e)
            {
                // Any other exception, including a null reference from a subclass, is wrapped, and
                // only its message is kept.
                AbstractException exception = new AbstractException(e.Message);
                exceptionList.Add(exception);
            }
            finally
            {
                // Closes a key the try block left open, as long as the connection is still open.
                // This covers a received connection, where the try block never closes the key, and
                // an owned run that an exception interrupted before the connection was closed.
                if (bIsEncrypted && !bKeyClosed && sqlConnection.State == System.Data.ConnectionState.Open)
                {
                    CloseKey();
                }

                // Rolls back an owned transaction that was neither committed nor already rolled
                // back, such as after an exception thrown before the commit step.
                if (!receivedConnection && IsTransactional() && !bCleanRollback && !bAlreadyRollbacked && sqlTransaction != null)
                {
                    sqlTransaction.Rollback();
                }
                // Makes sure an owned connection is closed on every exit path.
                if (!receivedConnection && sqlConnection.State == System.Data.ConnectionState.Open)
                {
                    sqlConnection.Close();
                }
            }
            return exceptionList;
        }

        /// <summary>
        /// Exposes the same list that Execute returns, including errors added outside Execute.
        /// </summary>
        public ExceptionList ExceptionList
        {
            get
            {
                return exceptionList;
            }
        }

        //*********************************************** MÉTODOS PARA CONEXIÓN ********************************
        private static String sServer = "";
        /// <summary>
        /// The settings are static, so one read of conn.xml serves all commands in the process. An
        /// empty server name means they have not been loaded yet.
        /// </summary>
        private static String sDB = "";
        private static String sUser = "";
        private static String sPwd = "";
        /// <summary>
        /// Held in milliseconds; GetConnection turns it into seconds, so 75000 / 1000 = 75.
        /// </summary>
        private static int iTimeOut = 75000;
        /// <summary>
        /// Builds a SQL Server connection string from the cached settings and loads them on first
        /// use. Any failure, including a missing or malformed conn.xml, becomes a FatalException
        /// with Warning severity.
        /// </summary>
        public String GetConnection()
        {
            StringBuilder connection = new StringBuilder();
            try
            {
                if (sServer == "")
                    Lee();

                connection.Append("Server=" + sServer + ";");
                connection.Append("DataBase=" + sDB + ";");
                connection.Append("User ID=" + sUser + ";");
                connection.Append("Password=" + sPwd + ";");
                connection.Append("Connect Timeout=" + (iTimeOut / 1000).ToString() + ";");
                connection.Append("Pooling=true;");

                return connection.ToString(); ;
            }
            catch (Exception)
            {
                throw new FatalException("TODO:", "Error al generar la cadena de conexión.", ExceptionSeverity.Warning);
            }
        }

        /// <summary>
        /// Loads conn.xml from the entry assembly's directory and decrypts the Server, DB, User and
        /// Pwd elements under the Conn root. A missing element makes InnerText fail on a null node,
        /// which GetConnection reports as its FatalException.
        /// </summary>
        public void Lee()
        {
            string rutaXML;
            XmlDocument xmlDocument = new XmlDocument();
            // The backslash separator assumes a Windows path.
            String directorioEjecucion = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location) + "\\";
            
            rutaXML = directorioEjecucion + "conn.xml";            
            xmlDocument.Load(rutaXML);
            // Decryption uses fixed arguments, so conn.xml must have been encrypted with the same
            // ones.
            Cryptography crypto = new Cryptography("<CRYPTO_PASSWORD>", "<CRYPTO_SALT>");
            XmlNode xmlNode;

            xmlNode = xmlDocument.DocumentElement;
            sServer = crypto.Decrypt(xmlNode.SelectSingleNode("/Conn/Server").InnerText);
            sDB = crypto.Decrypt(xmlNode.SelectSingleNode("/Conn/DB").InnerText);
            sUser = crypto.Decrypt(xmlNode.SelectSingleNode("/Conn/User").InnerText);
            sPwd = crypto.Decrypt(xmlNode.SelectSingleNode("/Conn/Pwd").InnerText);
           
        }

        //***************************** MÉTODOS PARA MANEJO DE LLAVES ********************************
        public void OpenKey()
        {
            // Sends fixed asymmetric and symmetric key names and a password to the DAO on the
            // current connection and transaction. It therefore has to run after Execute has opened
            // the connection.
            bool bRegreso = false;
            EncriptacionDao oDao = new EncriptacionDao(sqlConnection, sqlTransaction);

            encriptacionDto = new EncriptacionDto();
            encriptacionDto.sNombreLlaveAsimetrica = "BDSIAG_ASKEY";
            encriptacionDto.sNombreLlaveSimetrica = "BDSIAG_SKEY";
            encriptacionDto.sPassword = "KEY_PASSWORD_PLACEHOLDER";

            bRegreso = oDao.OPEN_KEY(encriptacionDto);
        }

        /// <summary>
        /// Closing needs only the symmetric key name. The request replaces the one built by
        /// OpenKey.
        /// </summary>
        public void CloseKey()
        {
            bool bRegreso = false;
            EncriptacionDao oDao = new EncriptacionDao(sqlConnection, sqlTransaction);

            encriptacionDto = new EncriptacionDto();
            encriptacionDto.sNombreLlaveSimetrica = "BDSIAG_SKEY";

            bRegreso = oDao.CLOSE_KEY(encriptacionDto);
        }

    }
}
