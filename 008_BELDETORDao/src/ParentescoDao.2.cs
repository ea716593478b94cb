/*
 * Reads two parentesco lists, each from its own stored procedure that takes no parameters. Each
 * row becomes a ParentescoDto holding a clave and a description. Both methods take the same steps:
 * get a command from GetNewCommand, read to the end, close the reader and return the list, which
 * is empty when no rows come back. On a SqlException the procedure name is logged with the
 * message, and the exception is rethrown.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
	public class ParentescoDao : AbstractDao
	{
		#region SP's

		/// <summary>
		/// Both procedures are read with the same two-column mapping, so each must return the clave
		/// and then the description as its first two columns.
		/// </summary>
		private const string SP_SEARCH_PARENTESCO= "usp_ReadParentescoAplicaAseg";
        private const string SP_SEARCH_PARENTESCO_PERSONA_AUTORIZADA = "usp_ReadParentescoAplicaAut";

		#endregion

		# region Constructors

		public ParentescoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

		#endregion

		#region Public Methods

        public List<ParentescoDto> SEARCH_PARENTESCO()
		{
            String lQuery = "";
			
			try
			{

				SqlCommand lSqlCommand = GetNewCommand(SP_SEARCH_PARENTESCO);
				lSqlCommand.CommandType = CommandType.StoredProcedure;
				
				// The procedure takes no parameters, so its name alone is the full call text
				// written to the log.
				lQuery = SP_SEARCH_PARENTESCO;

				SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                List<ParentescoDto> lList = new List<ParentescoDto>();
				while(lSqlDataReader.Read())
				{
					int lIndex = 0;
                    ParentescoDto lDto = new ParentescoDto();
					
					/*PKs*/
					lDto.sCveParentesco = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
					
					/*Attrs*/
					lDto.sDescripcion = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
				
					lList.Add(lDto);
				}
				lSqlDataReader.Close();
				return lList;
			}
			catch(SqlException e)
			{
				CommonLogger.EscribeLog("ParentescoDao - SEARCH_PARENTESCO : " + lQuery + " | Error: " + e.Message);
				throw e;
			}
		}

        /// <summary>
        /// Works exactly like SEARCH_PARENTESCO, but against usp_ReadParentescoAplicaAut, with the
        /// same column order and the same empty-list result when no rows come back.
        /// </summary>
        public List<ParentescoDto> SEARCH_PARENTESCO_PERSONA_AUTORIZADA()
        {
            String lQuery = "";

            try
            {

                SqlCommand lSqlCommand = GetNewCommand(SP_SEARCH_PARENTESCO_PERSONA_AUTORIZADA);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lQuery = SP_SEARCH_PARENTESCO_PERSONA_AUTORIZADA;

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                List<ParentescoDto> lList = new List<ParentescoDto>();
                while (lSqlDataReader.Read())
                {
                    int lIndex = 0;
                    ParentescoDto lDto = new ParentescoDto();

                    /*PKs*/
                    lDto.sCveParentesco = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);

                    /*Attrs*/
                    lDto.sDescripcion = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);

                    lList.Add(lDto);
                }
                lSqlDataReader.Close();
                return lList;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ParentescoDao - SEARCH_PARENTESCO_PERSONA_AUTORIZADA : " + lQuery + " | Error: " + e.Message);
                throw e;
            }
        }

        #endregion
	}
}
