/*
 * Stores and queries medical assessments of a child, keyed by CURP and review date, through three
 * stored procedures. INSERT_DICTAMEN_MEDICO writes one assessment.
 * EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO returns the procedure's scalar as a long.
 * GET_DIC_MEDICO_MENOR_FECHA maps the result to one DTO only when exactly one row comes back. Each
 * method logs a SqlException with its call text and rethrows it.
 */
using System;
using System.Text;
using System.Data.SqlClient;
using BELDETOR.Dto;
using System.Data;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class DictamenMedicoDao : AbstractDao
    {
        #region Constantes
        private const string SP_INSERT_DICTAMEN_MEDICO = "usp_CreateDictamenMedico";
        private const string SP_EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO = "usp_ReadDictamenMedicoExisteDia";
        private const string SP_GET_DIC_MEDICO_MENOR_FECHA = "usp_ReadDictamenMedicoCURPFecRevision";
        #endregion /Constantes

        #region Constructores
        public DictamenMedicoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        #endregion /Constructores

        #region Metodos

        public bool INSERT_DICTAMEN_MEDICO(DictamenMedicoDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DictamenMedicoDao.SP_INSERT_DICTAMEN_MEDICO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Seven parameters are bound; the size index, the weight index and the revaluation
                // date may be null, while the review date is always present.
                sqlCommand.Parameters.Add(NewInputParameter("@p_sCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRevisionMedica", SqlDbType.DateTime, dto.dFechaRevisionMedica));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveIndTalla", SqlDbType.SmallInt, dto.iCveIndTalla));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveIndPeso", SqlDbType.SmallInt, dto.iCveIndPeso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cObservacion", SqlDbType.VarChar, dto.sObservaciones));
                sqlCommand.Parameters.Add(NewInputParameter("@p_bRequiereRevaloracion", SqlDbType.Bit, dto.bRequiereRevaloracion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRevaloracion", SqlDbType.DateTime, dto.dFechaRevaloracion));
                // The log text reads .Value only after a null check, so a missing size, weight or
                // revaluation date is logged as the word null instead of throwing.
                cadenaLogEjec = DictamenMedicoDao.SP_INSERT_DICTAMEN_MEDICO
                    + " @p_sCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                    + ", @p_dFechaRevisionMedica = " + dto.dFechaRevisionMedica.ToShortDateString()
                    + ", @p_iCveIndTalla = " + (dto.iCveIndTalla == null ? "null" : dto.iCveIndTalla.Value.ToString())
                    + ", @p_iCveIndPeso = " + (dto.iCveIndPeso == null ? "null" : dto.iCveIndPeso.Value.ToString())
                    + ", @p_cObservacion = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones)
                    + ", @p_bRequiereRevaloracion = " + (dto.bRequiereRevaloracion.ToString())
                    + ", @p_dFechaRevaloracion = " + (dto.dFechaRevaloracion == null ? "null" : dto.dFechaRevaloracion.Value.ToShortDateString());

                bool Operacion = false;
                sqlCommand.ExecuteNonQuery();
                // Set only after the procedure ran without throwing, so the method returns true or
                // throws.
                Operacion = true;
                return Operacion;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("DictamenMedicoDao - INSERT_DICTAMEN_MEDICO : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        public long EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO(DictamenMedicoDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DictamenMedicoDao.SP_EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_sCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRevisionMedica", SqlDbType.DateTime, dto.dFechaRevisionMedica));
                
                // Only the procedure name is logged; the CURP and the date are not included.
                cadenaLogEjec = DictamenMedicoDao.SP_EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO;

                long result = 0;
                // The scalar is converted to long, and a null scalar gives 0.
                result = Convert.ToInt64(sqlCommand.ExecuteScalar());
                return result;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("DictamenMedicoDao - EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        public DictamenMedicoDto GET_DIC_MEDICO_MENOR_FECHA(DictamenMedicoDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                DictamenMedicoDto dictamenMedicoDto = null;
                SqlCommand sqlCommand = GetNewCommand(DictamenMedicoDao.SP_GET_DIC_MEDICO_MENOR_FECHA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_sCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRevisionMedica", SqlDbType.DateTime, dto.dFechaRevisionMedica));
                int contador = 0;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                // One DTO is reused across rows, so after the loop it holds the last row read.
                DictamenMedicoDto dictamenMedicoReturn = new DictamenMedicoDto();
                while (sqlDataReader.Read())
                {
                    
                    int i = 0;
                    // Columns 0 to 6 must arrive in this order: CURP, review date, size index,
                    // weight index, observations, revaluation flag and revaluation date.
                    dictamenMedicoReturn.sCURPNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                    dictamenMedicoReturn.dFechaRevisionMedica = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                    dictamenMedicoReturn.iCveIndTalla = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    dictamenMedicoReturn.iCveIndPeso = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    dictamenMedicoReturn.sObservaciones = DBNullToNotNull.GetString(sqlDataReader, i++);
                    dictamenMedicoReturn.bRequiereRevaloracion = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    // The revaluation date is nullable, so IsDBNull is checked here and a database
                    // null becomes a null DateTime? instead of going through DBNullToNotNull. The
                    // index i is advanced on the next line because it is read twice on this one.
                    dictamenMedicoReturn.dFechaRevaloracion = sqlDataReader.IsDBNull(i) ? (DateTime?)null : DBNullToNotNull.GetDateTime(sqlDataReader, i);
                    i++;

                    contador++;
                }
                sqlDataReader.Close();
                // Exactly one row returns the DTO, while no rows or more than one return null; for
                // example, two rows make contador 2.
                if (contador == 1)
                    dictamenMedicoDto = dictamenMedicoReturn;
                else
                {
                    dictamenMedicoDto = null;
                }

                return dictamenMedicoDto;
            }
            catch (SqlException sqlException)
            {
                // The log label reads SEARCH_DIC_MEDICO_MENOR_FECHA, and cadenaLogEjec is never
                // assigned in this method, so the entry carries only the label and the error
                // message.
                CommonLogger.EscribeLog("DictamenMedicoDao - SEARCH_DIC_MEDICO_MENOR_FECHA : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion /Metodos
    }
}
