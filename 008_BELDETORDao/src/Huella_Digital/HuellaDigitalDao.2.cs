/*
 * Runs SQL Server stored procedures that create, read, update and delete HDDigitalHuellaDto
 * records, and that read related AseguradoPersonaAutDto and HDTurnoSalaDto data. Each method gets
 * a command from AbstractDao through GetNewCommand and binds DTO fields as input parameters. Write
 * methods then run ExecuteNonQuery and report true, while read methods walk a SqlDataReader and
 * map columns by position into new DTOs. The class keeps no state of its own: the SqlConnection
 * and SqlTransaction given to the constructor are passed to AbstractDao. Every SqlException is
 * written to CommonLogger, with the prc text when one was built, and then thrown again to the
 * caller.
 */
using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;

namespace BELDETOR.Dao.Huella_Digital
{   
    /// <summary>
    /// Data-access class whose public methods each make one round trip to a single stored procedure
    /// named by the constants below.
    /// </summary>
    public class HuellaDigitalDao : AbstractDao
    {
     
        #region Constantes

        /// <summary>
        /// Each procedure name is used by exactly one method, except SP_SEARCH_HUELLA_DIGITAL,
        /// which both SEARCH_HUELLA_DIGITAL and SEARCH_READER_HUELLA_DIGITAL run.
        /// </summary>
        private const string SP_INSERT_HUELLA_DIGITAL = "usp_CreateTbl_DigitalHuella";
        private const string SP_SEARCH_HUELLA_DIGITAL = "usp_ReadTbl_DigitalHuella";
        private const string SP_SEARCH_ASEGURADOS_PERSONASAUT = "usp_ReadMenoresAsegHuella";
        private const string SP_GET_TURNO_SALA_HUELLA = "usp_ReadCargaSalaTurnoMenor";

        private const string SP_SEARCH_HUELLA_DIGITAL_POR_CURP = "usp_ReadTbl_DigitalHuellaCURP";
        private const string SP_UPDATE_HUELLA_DIGITAL = "usp_UpdateTbl_DigitalHuella";
        private const string SP_DELETE_HUELLA_DIGITAL = "usp_DeleteTbl_DigitalHuella";
        private const string SP_UPDATE_HUELLA_DIGITAL_CURP = "usp_UpdateTbl_DigitalHuellaCurp";

        private const string SP_DELETE_HUELLA_DIGITAL_ALL = "usp_DeleteHuellaDigitalAll";

     

        #endregion

        #region Constructor
        /// <summary>
        /// Hands the connection and transaction straight to AbstractDao. This class never opens,
        /// commits, rolls back or closes them, so the caller must keep them alive and finish the
        /// transaction.
        /// </summary>
        public HuellaDigitalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region Metodos

       

        /// <example> 
        ///  RN_T_BASE_C_HD_HUELLADIGITAL_WCF.INSERT_HUELLA_DIGITAL(dto);
        /// </example>
        public bool INSERT_HUELLA_DIGITAL(HDDigitalHuellaDto dto)
        {
            // Binds all seven DTO fields, from sCURP through iDedo, as input parameters. prc stays
            // empty here, so a failure log holds only the method name and the SQL error text.
            string prc = ""; // Variable prc para Log                        
            try
            {
                SqlCommand cmd;
                cmd = GetNewCommand(SP_INSERT_HUELLA_DIGITAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", dto.sCURP));
                cmd.Parameters.Add(NewInputParameter("@p_iHuella", dto.bHuella));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaRegistro", dto.dFecRegistro));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", dto.iCveTipoPersona));
                cmd.Parameters.Add(NewInputParameter("@p_bEstatus", dto.bStatus));
                cmd.Parameters.Add(NewInputParameter("@p_iMano", dto.iMano));
                cmd.Parameters.Add(NewInputParameter("@p_iDedo", dto.iDedo));

                bool bResultado = false;
                // The rows-affected count is discarded, so true means only that the procedure ran
                // without a SqlException. Any failure reaches the caller as an exception, never as
                // false.
                cmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - INSERT_HUELLA_DIGITAL : " + prc + " | Error: " + ex.Message);
                throw ex;
            }
        }


       /// <summary>
       /// Runs the read procedure, which takes no parameters, and returns one HDDigitalHuellaDto
       /// per row. With no rows the result is an empty list, not null.
       /// </summary>
       public List<HDDigitalHuellaDto> SEARCH_HUELLA_DIGITAL()
        {
            string prc = ""; // Variable prc para Log
            try
            {
                SqlCommand cmd;

                cmd = GetNewCommand(SP_SEARCH_HUELLA_DIGITAL);
                cmd.CommandType = CommandType.StoredProcedure;

                SqlDataReader reader = cmd.ExecuteReader();
                List<HDDigitalHuellaDto> list = new List<HDDigitalHuellaDto>();

                while (reader.Read())
                {
                    HDDigitalHuellaDto dto;
                    // Columns are read by ordinal with a running index, so the assignment order
                    // below must match the column order the procedure returns: sCURP at 0, bHuella
                    // at 1, and so on up to iDedo at 6.
                    int i = 0;
                    dto = new HDDigitalHuellaDto();
                    dto.sCURP = DBNullToNotNull.GetString(reader, i++);
                    dto.bHuella = DBNullToNotNull.GetByte(reader, i++);
                    dto.dFecRegistro = DBNullToNotNull.GetDateTime(reader, i++);
                    dto.iCveTipoPersona = DBNullToNotNull.GetSmallInt(reader, i++);
                    dto.bStatus = DBNullToNotNull.GetBool(reader, i++);
                    dto.iMano = DBNullToNotNull.GetInt(reader, i++);
                    dto.iDedo = DBNullToNotNull.GetInt(reader, i++);

                    list.Add(dto);
                }
                // Closing the reader before returning releases it, so later commands on the same
                // connection can run once the list is built.
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - SEARCH_HUELLA_DIGITAL : " + prc + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Runs the same procedure as SEARCH_HUELLA_DIGITAL but returns the open reader instead of
        /// a list. Column mapping and closing fall to the caller, and the reader stays tied to the
        /// connection until it is closed.
        /// </summary>
        public SqlDataReader SEARCH_READER_HUELLA_DIGITAL()
        {
            string prc = ""; // Variable prc para Log
            try
            {
                SqlCommand cmd;

                cmd = GetNewCommand(SP_SEARCH_HUELLA_DIGITAL);
                cmd.CommandType = CommandType.StoredProcedure;

                SqlDataReader reader = cmd.ExecuteReader();


                return reader;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - SEARCH_HUELLA_DIGITAL : " + prc + " | Error: " + ex.Message);
                throw ex;
            }
        }



        /// <summary>
        /// Looks up AseguradoPersonaAutDto rows for the sCURP of the given DTO. Only sCURP is read
        /// from the argument, and each result row gets a fresh DTO, so the argument itself is never
        /// modified.
        /// </summary>
        public List<AseguradoPersonaAutDto> SEARCH_ASEGURADOS_PERSONASAUT(AseguradoPersonaAutDto dto)
        {
            string prc = ""; // Variable prc para Log
            try
            {
                SqlCommand cmd;

                cmd = GetNewCommand(SP_SEARCH_ASEGURADOS_PERSONASAUT);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCURP", dto.sCURP));
                // prc is filled before execution so that a failing call logs the exact procedure
                // call, with a null sCURP written as the word null.
                prc = "usp_ReadMenoresAsegHuella @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP);

                SqlDataReader reader = cmd.ExecuteReader();
                List<AseguradoPersonaAutDto> list = new List<AseguradoPersonaAutDto>();

                while (reader.Read())
                {
                    AseguradoPersonaAutDto dtoReader;
                    // Twelve columns are read by position in the procedure's order, which starts
                    // with sApellidoPaterno before sCURP. Reordering these lines shifts every
                    // later field.
                    int i = 0;

                    dtoReader = new AseguradoPersonaAutDto();
                    dtoReader.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                    dtoReader.sCURP = DBNullToNotNull.GetString(reader, i++);
                    dtoReader.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                    dtoReader.sNombre = DBNullToNotNull.GetString(reader, i++);
                    dtoReader.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    dtoReader.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    dtoReader.sNSS = DBNullToNotNull.GetString(reader, i++);
                    dtoReader.sGenero = DBNullToNotNull.GetString(reader, i++);
                    dtoReader.iCveEstatus = DBNullToNotNull.GetSmallInt(reader, i++);
                    dtoReader.iNumeroModificacion = DBNullToNotNull.GetSmallInt(reader, i++);
                    dtoReader.iCveTipoPersona = DBNullToNotNull.GetSmallInt(reader, i++);
                    dtoReader.sCvePersonaAut = DBNullToNotNull.GetSmallInt(reader, i++);
                    list.Add(dtoReader);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - SEARCH_ASEGURADOS_PERSONASAUT : " + prc + " | Error: " + ex.Message);
                throw ex;
            }
        }

      

        /// <summary>
        /// Fetches turno and sala data for the value in sCURPNino and returns a DTO only when the
        /// procedure yields exactly one row.
        /// </summary>
        public HDTurnoSalaDto GET_TURNO_SALA_HUELLA(HDTurnoSalaDto dto)
        {
            string prc = ""; // Variable prc para Log

            try
            {
                HDTurnoSalaDto data = null;
                SqlCommand cmd;

                cmd = GetNewCommand(SP_GET_TURNO_SALA_HUELLA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURPNino));
                prc = "usp_ReadCargaSalaTurnoMenor @p_cCURP = " + (String.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino);

                int readerCount = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                // A single DTO is reused across rows, so each row overwrites the previous values
                // while readerCount tracks how many rows were seen.
                HDTurnoSalaDto dtoExt = new HDTurnoSalaDto();

                while (reader.Read())
                {
                    int i = 0;
                    dtoExt.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    dtoExt.sCveTurno = DBNullToNotNull.GetString(reader, i++);
                    dtoExt.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    dtoExt.sDescTurno = DBNullToNotNull.GetString(reader, i++);
                    dtoExt.sDescSala = DBNullToNotNull.GetString(reader, i++);
                    
                    readerCount++;
                }
                reader.Close();
                
                // Zero rows or more than one row gives null. For example, two matching rows leave
                // readerCount at 2 and the filled dtoExt is discarded, so callers must handle null
                // for both cases.
                data = readerCount == 1 ? dtoExt : null;

                return data;
            }
            catch (SqlException ex)
            {
                
                CommonLogger.EscribeLog("HuellaDigitalDao - GET_TURNO_SALA_HUELLA : " + prc + " | Error: " + ex.Message);
                throw ex;
            }
        }

       /**********************************UPDATE*DELETE***************************************/

    


        /// <example> 
        ///  RN_T_BASE_C_HD_HUELLADIGITAL_WCF.SEARCH_HUELLA_DIGITAL_POR_CURP(dto);
        /// </example>
        public List<HDDigitalHuellaExtendedDto> SEARCH_HUELLA_DIGITAL_POR_CURP(HDDigitalHuellaExtendedDto dto)
        {
            // Reads every record for dto.sCURP into HDDigitalHuellaExtendedDto, adding sDescMano
            // and sDescDedo after the seven base columns. A CURP with no rows gives an empty list.
            string prc = ""; // Variable prc para Log
            try
            {
                SqlCommand cmd;

                cmd = GetNewCommand(SP_SEARCH_HUELLA_DIGITAL_POR_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));
                // A null or empty sCURP is logged as null, while the parameter still carries
                // whatever value the DTO holds.
                prc = "usp_ReadTbl_DigitalHuellaCURP @p_cCURP = " + (String.IsNullOrEmpty(dto.sCURP) ? "null" : dto.sCURP);

                SqlDataReader reader = cmd.ExecuteReader();
                List<HDDigitalHuellaExtendedDto> list = new List<HDDigitalHuellaExtendedDto>();

                while (reader.Read())
                {
                    HDDigitalHuellaExtendedDto dtoExt;
                    int i = 0;

                    dtoExt = new HDDigitalHuellaExtendedDto();
                    dtoExt.sCURP = DBNullToNotNull.GetString(reader, i++);
                    dtoExt.bHuella = DBNullToNotNull.GetByte(reader, i++);
                    dtoExt.dFecRegistro = DBNullToNotNull.GetDateTime(reader, i++);
                    dtoExt.iCveTipoPersona = DBNullToNotNull.GetSmallInt(reader, i++);
                    dtoExt.bStatus = DBNullToNotNull.GetBool(reader, i++);
                    dtoExt.iMano = DBNullToNotNull.GetInt(reader, i++);
                    dtoExt.iDedo = DBNullToNotNull.GetInt(reader, i++);
                    dtoExt.sDescMano = DBNullToNotNull.GetString(reader, i++);
                    dtoExt.sDescDedo = DBNullToNotNull.GetString(reader, i++);

                    list.Add(dtoExt);
                }
                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - SEARCH_HUELLA_DIGITAL : " + prc + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <example> 
        ///  RN_T_BASE_C_HD_HUELLADIGITAL_WCF.UPDATE_HUELLA_DIGITAL(dto);
        /// </example>
        public bool UPDATE_HUELLA_DIGITAL(HDDigitalHuellaDto dto)
        {
            // Sends sCURP, bHuella, dFecRegistro, iMano and iDedo. iCveTipoPersona and bStatus are
            // not passed to the procedure, and as with the insert, the affected-row count is not
            // checked.
            string prc = ""; // Variable prc para Log                        
            try
            {
                SqlCommand cmd;
                cmd = GetNewCommand(SP_UPDATE_HUELLA_DIGITAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", dto.sCURP));
                cmd.Parameters.Add(NewInputParameter("@p_iHuella", dto.bHuella));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaRegistro", dto.dFecRegistro));
                cmd.Parameters.Add(NewInputParameter("@p_iMano", dto.iMano));
                cmd.Parameters.Add(NewInputParameter("@p_iDedo", dto.iDedo));

                bool bResultado = false;
                cmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - UPDATE_HUELLA_DIGITAL : " + prc + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <example> 
        ///  RN_T_BASE_C_HD_HUELLADIGITAL_WCF.DELETE_HUELLA_DIGITAL(dto);
        /// </example>
        public bool DELETE_HUELLA_DIGITAL(HDDigitalHuellaDto dto)
        {
            // Identifies the record by sCURP, iMano and iDedo only, and ignores the other DTO
            // fields. The affected-row count is not checked, so true does not prove that a row was
            // removed.
            string prc = ""; // Variable prc para Log                        
            try
            {
                SqlCommand cmd;
                cmd = GetNewCommand(SP_DELETE_HUELLA_DIGITAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", dto.sCURP));
                cmd.Parameters.Add(NewInputParameter("@p_iMano", dto.iMano));
                cmd.Parameters.Add(NewInputParameter("@p_iDedo", dto.iDedo));

                bool bResultado = false;
                cmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - DELETE_HUELLA_DIGITAL : " + prc + " | Error: " + ex.Message);
                throw ex;

            }
        }


        /// <example> 
        ///  RN_T_BASE_C_HD_HUELLADIGITAL_WCF.UPDATE_HUELLA_DIGITAL_CURP(dto);
        /// </example>
        public bool UPDATE_HUELLA_DIGITAL_CURP(HDDigitalHuellaExtendedDto dto)
        {
            // Passes the new value from sCURP and the previous one from sCURPDigitalH as
            // @p_cCurpAnterior. The two come from different DTO fields, so both must be set before
            // calling.
            string prc = ""; // Variable prc para Log                        
            try
            {
                SqlCommand cmd;
                cmd = GetNewCommand(SP_UPDATE_HUELLA_DIGITAL_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", dto.sCURP));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpAnterior", dto.sCURPDigitalH));
                // Both values go into prc before execution so that a failed call logs the pair,
                // with null or empty values written as null.
                prc = "usp_UpdateTbl_DigitalHuellaCurp @p_cCurp = " + (String.IsNullOrEmpty(dto.sCURP) ? "null" : dto.sCURP) + ", @p_cCurpAnterior = " + (String.IsNullOrEmpty(dto.sCURPDigitalH) ? "null" : dto.sCURPDigitalH);
               

                bool bResultado = false;
                cmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - UPDATE_HUELLA_DIGITAL_CURP : " + prc + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <example> 
        ///  RN_T_BASE_C_HD_HUELLADIGITAL_WCF.DELETE_HUELLA_DIGITAL_ALL();
        /// </example>
        public bool DELETE_HUELLA_DIGITAL_ALL()
        {
            // Takes no arguments and sends no parameters. prc is preset to the procedure name so
            // that any failure log names the call.
            string prc = SP_DELETE_HUELLA_DIGITAL_ALL; // Variable prc para Log                        
            try
            {
                SqlCommand cmd;
                cmd = GetNewCommand(SP_DELETE_HUELLA_DIGITAL_ALL);
                cmd.CommandType = CommandType.StoredProcedure;

                bool bResultado = false;
                // As in the other write methods, true reports only that ExecuteNonQuery raised no
                // SqlException; no row count is returned to the caller.
                cmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - DELETE_HUELLA_DIGITAL_ALL : " + prc + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion
    }

 

}
