/*
 * Data access for a change-log table of tutor-type changes: one call writes a before/after pair
 * (registration number, business name, NSS and tutor-type id), one reads back the rows the
 * read-sync procedure returns, and one marks a single entry by id through the update-sync
 * procedure. Each method builds a stored-procedure command through the base class's GetNewCommand,
 * which receives the connection and transaction given to the constructor. A failing SqlException
 * is logged with a readable rendering of the call. The insert and read rethrow it, and the update
 * throws a general exception instead.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic; 

namespace BELDETOR.Dao
{
    public class BitacoraCambioTipoTutorDao : AbstractDao
    {
        private const String SP_INSERT_BITACORA_CAMBIO_TIPO_TUTOR = "usp_CreateBitacoraCambioTipoTutor";
        private const String SP_SEARCH_BITACORA_CAMBIO_TIPO_TUTOR_SYNC = "usp_ReadSyncBitacoraCambioTipoTutor";
        private const String SP_UPDATE_BITACORA_CAMBIO_TIPO_TUTOR_SYNC = "usp_UpdateSyncBitacoraCambioTipoTutor";
        
        public BitacoraCambioTipoTutorDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns true whenever ExecuteNonQuery finishes without throwing; the affected-row count
        /// is not checked, so false is never returned and failure is signalled only by an
        /// exception.
        /// </summary>
        public Boolean INSERT_BITACORA_CAMBIO_TIPO_TUTOR(BitacoraCambioTipoTutorDto dto)
        {
            // Starts empty so the catch block can log even when the failure happens before the
            // readable call text is built.
            String sqlSentence = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_BITACORA_CAMBIO_TIPO_TUTOR);
                cmd.CommandType = CommandType.StoredProcedure;

                // Old values (suffix Ant) go first and new values (Nva/Nvo) after, each group in
                // the same order: registration number, business name, NSS, tutor-type id.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMovimiento", SqlDbType.DateTime, dto.dFechaMovimiento));
                cmd.Parameters.Add(NewInputParameter("@p_cMatriculaAnt", SqlDbType.VarChar, dto.cMatriculaAnt));
                cmd.Parameters.Add(NewInputParameter("@p_cRazónSocialAnt", SqlDbType.VarChar, dto.cRazonSocialAnt));
                cmd.Parameters.Add(NewInputParameter("@p_cNSSAnt", SqlDbType.VarChar, dto.cNSSAnt));
                cmd.Parameters.Add(NewInputParameter("@p_iIdCatTipoTutorAnt", SqlDbType.TinyInt, dto.iIdCatTipoTutorAnt));

                cmd.Parameters.Add(NewInputParameter("@p_cMatriculaNva", SqlDbType.VarChar, dto.cMatriculaNva));
                cmd.Parameters.Add(NewInputParameter("@p_cRazonSocialNva", SqlDbType.VarChar, dto.cRazonSocialNva));
                cmd.Parameters.Add(NewInputParameter("@p_cNSSNvo", SqlDbType.VarChar, dto.cNSSNvo));
                cmd.Parameters.Add(NewInputParameter("@p_iIdCatTipoTutorNvo", SqlDbType.TinyInt, dto.iIdCatTipoTutorNvo));
                
                // Escribir en logs de errores.
                sqlSentence = @"usp_CreateBitacoraCambioTipoTutor @p_dFechaMovimiento = " + dto.dFechaMovimiento.ToShortDateString() +
                                ", @p_cMatriculaAnt = " + dto.cMatriculaAnt +
                                ", @p_cRazónSocialAnt = " + dto.cRazonSocialAnt +
                                ", @p_cNSSAnt = " + dto.cNSSAnt +
                                ", @p_iIdCatTipoTutorAnt = " + dto.iIdCatTipoTutorAnt.ToString() +
                                ", @p_cMatriculaNva = " + dto.cMatriculaNva +
                                ", @p_cRazonSocialNva = " + dto.cRazonSocialNva +
                                ", @p_cNSSNvo = " + dto.cNSSNvo +
                                ", @p_iIdCatTipoTutorNvo = " + dto.iIdCatTipoTutorNvo.ToString();
                
                Boolean result = false;
                cmd.ExecuteNonQuery();
                result = true;               
                return result;
            }
            catch (SqlException ex)
            {
                // Only SqlException is logged here; any other exception type leaves the method
                // without a log line.
                CommonLogger.EscribeLog("BitacoraCambioTipoTutorDao - INSERT_BITACORA_CAMBIO_TIPO_TUTOR : " + sqlSentence + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Fills one DTO per row returned by the read-sync procedure and returns them, or an empty
        /// list when there are no rows. Columns are looked up by name, so their order in the result
        /// set does not matter.
        /// </summary>
        public List<BitacoraCambioTipoTutorDto> SEARCH_BITACORA_CAMBIO_TIPO_TUTOR_SYNC()
        {
            String sqlSentence = "";

            // The command is created outside the try, so a SqlException raised while building it
            // is not logged by the catch below.
            SqlCommand cmd = GetNewCommand(SP_SEARCH_BITACORA_CAMBIO_TIPO_TUTOR_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;

            sqlSentence = SP_SEARCH_BITACORA_CAMBIO_TIPO_TUTOR_SYNC;
            
            SqlDataReader dr = null;
            
            try
            {
                dr = cmd.ExecuteReader();
                List<BitacoraCambioTipoTutorDto> List = new List<BitacoraCambioTipoTutorDto>();

                while (dr.Read())
                {
                    BitacoraCambioTipoTutorDto bcttDto = new BitacoraCambioTipoTutorDto();
                    
                    // Convert.ToString turns a NULL text column into an empty string, but the
                    // Int32, DateTime and Int16 conversions throw InvalidCastException on DBNull,
                    // and that exception is neither caught nor logged here.
                    bcttDto.iIdBitacoraCambioTipoTutor = Convert.ToInt32(dr["iIdBitacoraCambioTipoTutor"]);
                    bcttDto.dFechaMovimiento = Convert.ToDateTime(dr["dFechaMovimiento"]);
                    bcttDto.cMatriculaAnt = Convert.ToString(dr["cMatriculaAnt"]);
                    bcttDto.cRazonSocialAnt = Convert.ToString(dr["cRazonSocialAnt"]);
                    bcttDto.cNSSAnt = Convert.ToString(dr["cNSSAnt"]);
                    bcttDto.iIdCatTipoTutorAnt = Convert.ToInt16(dr["iIdCatTipoTutorAnt"]);
                    bcttDto.cMatriculaNva = Convert.ToString(dr["cMatriculaNva"]);
                    bcttDto.cRazonSocialNva = Convert.ToString(dr["cRazonSocialNva"]);
                    bcttDto.cNSSNvo = Convert.ToString(dr["cNSSNvo"]);
                    bcttDto.iIdCatTipoTutorNvo = Convert.ToInt16(dr["iIdCatTipoTutorNvo"]);

                    List.Add(bcttDto);
                }
                return List;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraCambioTipoTutorDao - SEARCH_BITACORA_CAMBIO_TIPO_TUTOR_SYNC : " + sqlSentence + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // Runs on success and on failure, so the reader is released before the connection
                // is used again; the null check covers ExecuteReader having thrown before dr was
                // assigned.
                if (dr != null && !dr.IsClosed)
                {
                    dr.Close();
                }
            }
        }

        /// <summary>
        /// Sends only the entry id to the update-sync procedure and returns true once
        /// ExecuteNonQuery finishes; the affected-row count in i is not inspected.
        /// </summary>
        public Boolean UPDATE_BITACORA_CAMBIO_TIPO_TUTOR_SYNC(BitacoraCambioTipoTutorDto dto)
        {
            String sqlSentence = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_BITACORA_CAMBIO_TIPO_TUTOR_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iIdBitacoraCambioTipoTutor", SqlDbType.VarChar, dto.iIdBitacoraCambioTipoTutor));

                // Escribir en logs de errores.
                sqlSentence = @"usp_UpdateSyncBitacoraCambioTipoTutor @p_iIdBitacoraCambioTipoTutor = " + dto.iIdBitacoraCambioTipoTutor.ToString();

                Boolean result = false;
                int i = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraCambioTipoTutorDao - UPDATE_BITACORA_CAMBIO_TIPO_TUTOR_SYNC : " + sqlSentence + " | Error: " + ex.Message);
                // Callers receive a plain Exception carrying the same text that was logged, not
                // the SqlException, and the original is not attached as an inner exception.
                throw new Exception("BitacoraCambioTipoTutorDao - UPDATE_BITACORA_CAMBIO_TIPO_TUTOR_SYNC : " + sqlSentence + " | Error: " + ex.Message);
            }
        }
    }
}
