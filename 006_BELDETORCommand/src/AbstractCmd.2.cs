/*
 * Runs one database command through a fixed sequence: Execute opens a connection or uses one
 * handed in, may start a transaction and open the database encryption key, and asks the subclass
 * to validate and do its work. It then commits or rolls back and closes whatever it opened itself.
 * Subclasses supply only the five abstract hooks and set bIsEncrypted in their constructors.
 * Callers learn the outcome from the ExceptionList that Execute returns, which holds caught
 * exceptions plus anything added through the Add*Error helpers. Connection strings come from
 * static fields that are loaded once per process from an encrypted conn.xml beside the entry
 * assembly.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Logger;

using System.IO;
using System.Reflection;
using System.Xml;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;


namespace BELDETOR.Command
{
    public abstract class AbstractCmd
    {
        /// <summary>
        /// Either created here or supplied by the caller, and receivedConnection records which.
        /// Execute opens and closes only a connection it created.
        /// </summary>
        protected SqlConnection sqlConnection;
        /// <summary>
        /// Set only for transactional commands: either begun by Execute on its own connection, or
        /// passed in through the three-argument constructor, in which case the caller commits it.
        /// </summary>
        protected SqlTransaction sqlTransaction;
        /// <summary>
        /// Collects every error from a run; Execute and the ExceptionList property both return this
        /// same instance.
        /// </summary>
        protected ExceptionList exceptionList;

        private EncriptacionDto encriptacionDto;

        protected abstract String GetName();
        /// <summary>
        /// Called from the base constructors, before any subclass constructor body runs, and again
        /// at several points in Execute.
        /// </summary>
        protected abstract bool IsTransactional();
        /// <summary>
        /// When false, PerformOperation is skipped, bSuccess stays false, and a transaction owned
        /// by Execute is rolled back.
        /// </summary>
        protected abstract bool IsValidInput();
        protected abstract String GetArgumentString();
        /// <summary>
        /// Its result alone chooses commit or rollback; returning false adds nothing to the error
        /// list by itself.
        /// </summary>
        protected abstract bool PerformOperation();

        /// <summary>
        /// True when a connection was passed in; Execute then never opens, commits, rolls back or
        /// closes it.
        /// </summary>
        private bool receivedConnection = false;
        /// <summary>
        /// Set by subclass constructors; makes Execute open the key before PerformOperation and
        /// close it afterwards.
        /// </summary>
        protected bool bIsEncrypted = false;

        /// <summary>
        /// GetConnection may read conn.xml here, so an unreadable file surfaces as a FatalException
        /// from the constructor. Execute replaces this connection with a fresh one before use.
        /// </summary>
        public AbstractCmd()
        {
            this.receivedConnection = false;
            sqlConnection = new SqlConnection(GetConnection());
            sqlTransaction = null;
            exceptionList = new ExceptionList();
        }

        /// <summary>
        /// For non-transactional commands that share a caller's connection; a transactional
        /// subclass throws FatalException here.
        /// </summary>
        public AbstractCmd(SqlConnection sqlConnection)
        {
            if (IsTransactional())
                throw new FatalException("Construcción invalida de " + this.GetType().FullName);
            this.receivedConnection = true;
            this.sqlConnection = sqlConnection;
            this.sqlTransaction = null;
            exceptionList = new ExceptionList();
        }

        /// <summary>
        /// For transactional commands that join a caller's transaction; Execute leaves committing
        /// or rolling back to the caller.
        /// </summary>
        public AbstractCmd(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        {
            if (!IsTransactional())
                throw new FatalException("Construcción invalida de " + GetName());
            this.receivedConnection = true;
            this.sqlConnection = sqlConnection;
            this.sqlTransaction = sqlTransaction;
            exceptionList = new ExceptionList();
        }

        public void AddProcessError(String errorCode)
        {
            exceptionList.Add(new ProcessException(errorCode, ""));
        }

        /// <summary>
        /// Copies the arguments into a List&lt;string&gt; for ProcessException; with no extra
        /// arguments the list is empty.
        /// </summary>
        public void AddProcessError(String errorCode, params String[] errorArguments)
        {
            List<string> args = new List<string>();
            foreach (String parameter in errorArguments)
            {
                args.Add(parameter);
            }
            exceptionList.Add(new ProcessException(errorCode, args));
        }
        /// <summary>
        /// Adds an InvalidInputException with an empty code; subclasses call it when a query
        /// returns nothing usable.
        /// </summary>
        public void AddValidationError(String descripcion)
        {
            exceptionList.Add(new InvalidInputException("", descripcion));
        }

        /// <summary>
        /// Returns the error list rather than a flag. An empty list means nothing was caught or
        /// added, even when PerformOperation returned false.
        /// </summary>
        public ExceptionList Execute()
        {
            Boolean bSuccess = false;
            Boolean bSuccessRollback = false;
            Boolean bCerradoOK = false;
            try
            {

                // Each run on its own connection builds and opens a new SqlConnection, replacing
                // the one made by the constructor.
                if (!this.receivedConnection)
                {
                    sqlTransaction = null;
                    this.sqlConnection = new SqlConnection(GetConnection());
                    sqlConnection.Open();
                }

                // Only a transaction owned by this run is begun here; a received transaction is
                // used as given.
                if (IsTransactional() && !this.receivedConnection)
                {
                    sqlTransaction = sqlConnection.BeginTransaction();
                }

                // Opened after BeginTransaction because OpenKey passes sqlTransaction to its DAO.
                if (bIsEncrypted)
                    OpenKey();


                if (IsValidInput())
                {
                    bSuccess = PerformOperation();
                }
                // The key is closed before commit or rollback; bCerradoOK then stops the finally
                // block from closing it again.
                if (IsTransactional() && !this.receivedConnection)
                {
                    if (bIsEncrypted)
                    {
                        this.CloseKey();
                        bCerradoOK = true;
                    }

                    if (bSuccess)
                    {
                        sqlTransaction.Commit();
                    }
                    else
                    {
                        sqlTransaction.Rollback();
                        bSuccessRollback = true;
                    }
                }
                // A non-transactional connection owned by this run is closed here. The open-state
                // check in finally then skips CloseKey for that case.
                if (!this.receivedConnection)
                {
                    sqlConnection.Close();
                }

            }
            catch (FatalException fatalException)
            {
                // Caught exceptions are added to the list and not rethrown.
                exceptionList.Add(fatalException);
            }
            catch (DuplicateKeyException duplicadoException)
            {
                exceptionList.Add(duplicadoException);
            }
            catch (ConcurrencyException concurrencyException)
            {
                exceptionList.Add(concurrencyException);
            }
            catch (InvalidInputException invalidInputException)
            {
                // InvalidInputException is the only caught type that is also written to the log.
                CommonLogger.EscribeLog("AbstractCmd - InvalidInputException: " + invalidInputException.Message);
                exceptionList.Add(invalidInputException);
            }
            catch (ProcessException processException)
            {
                exceptionList.Add(processException);
            }
            catch (SqlException)
            {
                // The SQL error detail is dropped; callers see only code "00" with ERROR severity.
                exceptionList.Add(new GeneralSqlException("00",
                    "Se produjo un error al accesar la base de datos",
                    ExceptionSeverity.ERROR));
            }
            catch (Exception ex)
            {
                // Any other exception keeps only its message.
                AbstractException abstractException = new AbstractException(ex.Message);
                exceptionList.Add(abstractException);
            }
            finally
            {
                // Closes the key when an exception skipped the normal close, provided the
                // connection is still open, as a received connection is.
                if (bIsEncrypted && !bCerradoOK && sqlConnection.State == System.Data.ConnectionState.Open)
                {
                    this.CloseKey();
                }
                // Rolls back an owned transaction that was neither committed nor rolled back, for
                // example when PerformOperation threw.
                if (!this.receivedConnection && IsTransactional() && !bSuccess && !bSuccessRollback && sqlTransaction != null)
                {
                    sqlTransaction.Rollback();
                }
                // Closes an owned connection that an exception left open.
                if (!this.receivedConnection && sqlConnection.State == System.Data.ConnectionState.Open)
                {
                    sqlConnection.Close();
                }
            }

            return exceptionList;
        }

        public ExceptionList ExceptionList
        {
            get { return exceptionList; }
        }

        #region Metodos para la conexión de la base de datos

        /// <summary>
        /// Static, so the values are shared by every command in the process. An empty sServer
        /// triggers a read of conn.xml.
        /// </summary>
        private static String sServer = "";
        private static String sDB = "";
        private static String sUser = "";
        private static String sPwd = "";
        /// <summary>
        /// In milliseconds; GetConnection divides by 1000, which gives "Connect Timeout=75".
        /// </summary>
        private static int iTimeOut = 75000;


        /// <summary>
        /// Any failure while building the string, including one inside Lee, becomes a
        /// FatalException.
        /// </summary>
        public String GetConnection()
        {
            try
            {
                StringBuilder sConnection = new StringBuilder();

                // Only sServer is tested, so if the Server value decrypts to an empty string, the
                // file is read again on every call.
                if (sServer == "")
                    Lee();

                sConnection.Append("Server=" + sServer + ";");
                sConnection.Append("DataBase=" + sDB + ";");
                sConnection.Append("User ID=" + sUser + ";");
                sConnection.Append("Password=" + sPwd + ";");
                sConnection.Append("Connect Timeout=" + (iTimeOut / 1000).ToString() + ";");
                sConnection.Append("Pooling=true;");
                return sConnection.ToString();
            }
            catch (Exception)
            {
                throw new FatalException("TODO:", "Error al generar la cadena de conexión.", ExceptionSeverity.FATAL);
            }
        }

        public void Lee()
        {
            String ruta;
            XmlDocument documento = new XmlDocument();
            // A null XmlResolver stops the document from resolving external resources while it
            // loads.
            documento.XmlResolver = null;
            XmlNode nodo;

            // conn.xml is looked up in the entry assembly's folder, not in the working directory.
            String curCarpeta = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) + @"\";

            ruta = curCarpeta + "conn.xml";

            documento.Load(ruta);
            // Every value under /Conn is stored encrypted and is decrypted with this Cryptography
            // instance.
            Cryptography crypto = new Cryptography("<CRYPTO_KEY>", "<CRYPTO_IV>");

            nodo = documento.DocumentElement;
            // If a node is missing, SelectSingleNode returns null and InnerText throws. Reached
            // through GetConnection, that becomes a FatalException.
            sServer = crypto.Decrypt(nodo.SelectSingleNode("/Conn/Server").InnerText);
            sDB = crypto.Decrypt(nodo.SelectSingleNode("/Conn/DB").InnerText);
            sUser = crypto.Decrypt(nodo.SelectSingleNode("/Conn/User").InnerText);
            sPwd = crypto.Decrypt(nodo.SelectSingleNode("/Conn/Pwd").InnerText);
        }

        #endregion

        /// <summary>
        /// Abre la llave de encriptacion   
        /// </summary>
        public void OpenKey()
        {
            Boolean retorno = false;
            // Uses the command's current connection and transaction, so it must run after Execute
            // opens them; the DAO's result stays in a local.
            EncriptacionDao encriptaciondao = new EncriptacionDao(sqlConnection, sqlTransaction);
            encriptacionDto = new EncriptacionDto();
            encriptacionDto.sNombreLlaveAsimetrica = "BDSIAG_ASKEY";
            encriptacionDto.sNombreLlaveSimetrica = "BDSIAG_SKEY";
            encriptacionDto.sPassword = "<KEY_PASSWORD>";
            retorno = encriptaciondao.OPEN_KEY(encriptacionDto);
        }


        /// <summary>
        /// Cierra la llave de encriptacion
        /// </summary>
        public void CloseKey()
        {
            Boolean retorno = false;
            EncriptacionDao encriptaciondao = new EncriptacionDao(sqlConnection, sqlTransaction);
            encriptacionDto = new EncriptacionDto();
            // Closing needs only the symmetric key name.
            encriptacionDto.sNombreLlaveSimetrica = "BDSIAG_SKEY";
            retorno = encriptaciondao.CLOSE_KEY(encriptacionDto);
        }

    }
}
