/*
 * Reads and writes authorized-person attendance records through stored procedures, using the
 * connection and transaction handed to the base class. One method finds the authorized-person key
 * for a date, CURP, consecutive number and entry month, and another inserts a row linking such a
 * key to that attendance. Two methods read rows for synchronization, one of them choosing its
 * procedure by a status value, and a fourth updates the sync state of one attendance key. Each
 * method builds a readable text of its call only for logging, and on a SqlException it writes that
 * text and the message to CommonLogger before throwing again.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
  /// <summary>
  /// Every method issues exactly one stored-procedure call on a command obtained from
  /// GetNewCommand.
  /// </summary>
  public class AsistenciaPersonaAutDao : AbstractDao
  {

    /// <summary>
    /// Passes the connection and transaction straight to the base class; nothing in this class
    /// opens, commits or closes them.
    /// </summary>
    public AsistenciaPersonaAutDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction): base(sqlConnection,sqlTransaction)
    {
    }

    private const string SP_GET_CVE_PERSONA_AUT_BY_LLAVE = "usp_ReadAsistenciasPersonasAutCvePersona";

    private const string SP_INSERT_ASISTENCIA_AUTORIZADOS = "usp_CreateAsistenciasPersonasAut";

    private const string SP_SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC = "usp_ReadSyncAsistenciaPersonaAut";
    private const string SP_UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC = "usp_UpdateSyncAsistenciaPersonaAut";


    /// <param dto="AsistenciaPersonaAutDto">Objeto Dto con la Informacion Referente a un Personal para relacionar con la asistencia</param>
    /// <returns Dto="AsistenciaPersonaAutDto">Dto Dto que Almacena informacion que se obtiene desde la base de datos de un personal autorizado</returns Dto=AsistenciaPersonaAutDto
    public AsistenciaPersonaAutDto GET_CVE_PERSONA_AUT_BY_LLAVE(AsistenciaPersonaAutDto dto)
    {
      // Holds a text copy of the call for the error log; it stays empty if the failure happens
      // before it is built.
      String StoreProcedure = "";
      try
      {
        AsistenciaPersonaAutDto oMaestroPersona = null;
        SqlCommand cmd = GetNewCommand(SP_GET_CVE_PERSONA_AUT_BY_LLAVE);
        cmd.CommandType = System.Data.CommandType.StoredProcedure;
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURPNino));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
        // This string is never executed; the typed parameters above are what reach the server, and
        // dates are shortened to the date part only here.
        StoreProcedure = SP_GET_CVE_PERSONA_AUT_BY_LLAVE + " @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString()) +
         ", @p_cCURP = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
         ", @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString()) +
         ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
        // Counts returned rows so the method can tell zero, one or several matches apart.
        int intIndex = 0;
        SqlDataReader oReader = cmd.ExecuteReader();
        // A single Dto is reused for every row, so each row overwrites sCvePersonaAutorizada and
        // only the last value remains.
        AsistenciaPersonaAutDto Dto = new AsistenciaPersonaAutDto();
        while (oReader.Read())
        {
          int intIndexPos;
          intIndexPos = 0;
          Dto.sCvePersonaAutorizada = DBNullToNotNull.GetString(oReader, intIndexPos++);
          intIndex++;
        }
        oReader.Close();
        // Only exactly one row yields a result; for example, two matching rows leave intIndex at 2
        // and the method returns null, just as it does for none.
        if (intIndex == 1)
          oMaestroPersona = Dto;
        else
        {
          oMaestroPersona = null;
        }
        return oMaestroPersona;
      }
      catch (SqlException ex)
      {
        
        // Logs the procedure text and the SQL error message, then throws the same exception to the
        // caller.
        CommonLogger.EscribeLog("AsistenciaPersonaAutDao - GET_CVE_PERSONA_AUT_BY_LLAVE : " + StoreProcedure + " | Error: " + ex.Message );
        
        throw ex;
      }
    }



    /// <param dto="AsistenciaPersonaAutDto">Objeto Dto con la Informacion Referente a la clave de el personal Autorizado relacionado con la asistencia del infante</param>
    public bool INSERT_ASISTENCIA_AUTORIZADOS(AsistenciaPersonaAutDto dto)
    {
      String StoreProcedure = "";

      try
      {
        SqlCommand cmd = GetNewCommand(SP_INSERT_ASISTENCIA_AUTORIZADOS);
        cmd.CommandType = System.Data.CommandType.StoredProcedure;
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
        StoreProcedure = SP_INSERT_ASISTENCIA_AUTORIZADOS + " @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) +
         ", @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString()) +
         ", @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString()) +
         ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
         ", @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);
        // The result is true whenever ExecuteNonQuery returns, whatever the affected row count;
        // failures arrive only as exceptions, so false is never returned.
        bool retorno = false;
        cmd.ExecuteNonQuery();
        retorno = true;

        return retorno;
      }
      catch (SqlException ex)
      {
        CommonLogger.EscribeLog("AsistenciaPersonaAutDao - INSERT_ASISTENCIA_AUTORIZADOS : " + StoreProcedure + " | Error: " + ex.Message );
        throw ex;
      }
    }



    /// <returns Dto="AsistenciaPersonaAutDto">Lista de Dtos Dto que Almacena informacion que se obtiene desde la base de datos de una asistencia de una persona autorizada</returns Dto=AsistenciaPersonaAutDto>
    public List<AsistenciaPersonaAutDto> SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC()
    {

      // Takes no parameters; the log text is just the procedure name.
      String StoreProcedure = "";
      SqlCommand cmd = GetNewCommand(SP_SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC);
      cmd.CommandType = System.Data.CommandType.StoredProcedure;
      StoreProcedure = SP_SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC;

      int intIndex = 0;
      SqlDataReader oReader = null;
      try
      {
        // The reader is assigned inside try so the finally block can close it even when reading
        // fails.
        oReader = cmd.ExecuteReader();
        List<AsistenciaPersonaAutDto> Dtos = new List<AsistenciaPersonaAutDto>();
        while (oReader.Read())
        {
          AsistenciaPersonaAutDto Dto;
          int intIndexPos;

          intIndexPos = 0;
          Dto = new AsistenciaPersonaAutDto();
          // Columns are read by position 0 to 4 as month, date, CURP, consecutive and key, so the
          // procedure's result set must keep that order.
          Dto.sMesIngreso = DBNullToNotNull.GetString(oReader, intIndexPos++);
          Dto.dFecha = DBNullToNotNull.GetDateTime(oReader, intIndexPos++);
          Dto.sCURPNino = DBNullToNotNull.GetString(oReader, intIndexPos++);
          Dto.iConsecutivo = DBNullToNotNull.GetInt(oReader, intIndexPos++);
          Dto.sCvePersonaAutorizada = DBNullToNotNull.GetString(oReader, intIndexPos++);
          Dtos.Add(Dto);
          intIndex++;
        }
        // Returns an empty list, not null, when the procedure yields no rows.
        return Dtos;
      }
      catch (SqlException ex)
      {
        CommonLogger.EscribeLog("AsistenciaPersonaAutDao - SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC : " + StoreProcedure + " | Error: " + ex.Message );
        throw ex;
      }
      finally
      {
        // Closes the reader on both the success and the failure path; the IsClosed check skips a
        // reader that is already closed.
        if (oReader != null && !oReader.IsClosed)
        {
          oReader.Close();
        }
      }
    }

    public List<AsistenciaPersonaAutDto> SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC_ENVIOS(int estatus)
    {

      String StoreProcedure = "";

      // A status of 1 selects the procedure with BitacoraEnvios in its name; any other value, such
      // as 0 or 2, selects usp_ReadSyncAsistenciaPersonaAutEnv.
      string storedName = (estatus == 1) ? "usp_ReadSyncAsistenciaPersonaAutBitacoraEnvios" : "usp_ReadSyncAsistenciaPersonaAutEnv";
      SqlCommand cmd = GetNewCommand(storedName);
      cmd.CommandType = System.Data.CommandType.StoredProcedure;
      StoreProcedure = storedName;

      int intIndex = 0;
      SqlDataReader oReader = null;
      try
      {
        oReader = cmd.ExecuteReader();
        List<AsistenciaPersonaAutDto> Dtos = new List<AsistenciaPersonaAutDto>();
        while (oReader.Read())
        {
          AsistenciaPersonaAutDto Dto;
          int intIndexPos;

          intIndexPos = 0;
          Dto = new AsistenciaPersonaAutDto();
          // Uses the same five-column layout as the parameterless sync search, so both procedures
          // must return columns in that order.
          Dto.sMesIngreso = DBNullToNotNull.GetString(oReader, intIndexPos++);
          Dto.dFecha = DBNullToNotNull.GetDateTime(oReader, intIndexPos++);
          Dto.sCURPNino = DBNullToNotNull.GetString(oReader, intIndexPos++);
          Dto.iConsecutivo = DBNullToNotNull.GetInt(oReader, intIndexPos++);
          Dto.sCvePersonaAutorizada = DBNullToNotNull.GetString(oReader, intIndexPos++);
          Dtos.Add(Dto);
          intIndex++;
        }
        return Dtos;
      }
      catch (SqlException ex)
      {
        // The log label matches the parameterless search; StoreProcedure carries the chosen
        // procedure name, which tells the two apart in the log.
        CommonLogger.EscribeLog("AsistenciaPersonaAutDao - SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC : " + StoreProcedure + " | Error: " + ex.Message );
        throw ex;
      }
      finally
      {
        if (oReader != null && !oReader.IsClosed)
        {
          oReader.Close();
        }
      }
    }





    ///// <param dto="AsistenciaPersonaAutDto">Objeto Dto con la Informacion Referente a la llave relacionada con la asistencia del infante</param>
    ///// <returns bool = "bool">Confirmacion de la Consulta o Actualizacion a la Base de Datos</returns bool>
    public bool UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC(AsistenciaPersonaAutDto dto)
    {


      String StoreProcedure = "";

      try
      {
        // Identifies the attendance by month, date, CURP and consecutive number only; no
        // authorized-person key is sent.
        SqlCommand cmd = GetNewCommand(SP_UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC);
        cmd.CommandType = System.Data.CommandType.StoredProcedure;
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_sMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_sCURPNino", SqlDbType.VarChar, dto.sCURPNino));
        cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
        // Here the date is logged with its full ToString form and the parts are joined by spaces
        // rather than commas.
        StoreProcedure = SP_UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC + "  @p_sMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) +
         " @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.ToString()) +
         " @p_sCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
         " @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString());
        bool retorno = false;
        // The affected-row count is captured, but the method still returns true when it is zero.
        int cantidadRegistrosAfectdos = cmd.ExecuteNonQuery();
        retorno = true;
        return retorno;
      }
      catch (SqlException ex)
      {
        
        CommonLogger.EscribeLog("AsistenciaPersonaAutDao - UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC : " + StoreProcedure + " | Error: " + ex.Message );
        

        // Unlike the other methods, callers receive a general Exception carrying the logged text
        // rather than the original SqlException.
        throw new Exception("AsistenciaPersonaAutDao - UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC : " + StoreProcedure + " | Error: " + ex.Message );
      }
    }
  }
}
