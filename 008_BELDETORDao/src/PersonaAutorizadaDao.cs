/*
 * Runs the authorized-persons stored procedures, one per method: each method takes a command from
 * the base class's GetNewCommand, binds DTO fields as named input parameters, executes it, and
 * copies result columns by position into PersonaAutorizadaDto or PersonaAutorizadaExtendedDto
 * objects. Every method on an instance works through the connection and transaction that the
 * constructor hands to AbstractDao. Before executing, most methods build a readable text of the
 * call in cadena_ejecucion. On SqlException that text and the error message go to CommonLogger,
 * and the exception then propagates. Each reader is closed before its method returns, so the next
 * command on the same connection does not meet an open reader.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao.BaseDao;
using BELDETOR.Framework.Util;


namespace BELDETOR.Dao
{
	///<Summary>
	/// Clase de acceso a datos que se comunica con la base de datos para llevar a cabo transacciones de la tabla PERSONAS_AUTORIZADAS
	///</Summary>
	public class PersonaAutorizadaDao : AbstractDao
	{
		/// <summary>
		/// Stored procedure names, one per method with a matching name. Changing a string here
		/// changes which procedure runs, and nothing checks at compile time that the new procedure
		/// takes the same parameter names or returns the same column order.
		/// </summary>
		private const String SP_SEARCH_PERSONA_AUTORIZADA = "usp_ReadPersonasAutorizadasGet";
		private const String SP_SEARCH_PERSONA_AUTORIZADA_BY_CLAVE = "usp_ReadPersonaAutorizadaByCvePersona";
		private const String SP_DELETE_PERSONA_AUTORIZADA = "usp_DeletePersonasAutorizadas";
		private const String SP_UPDATE_PERSONA_AUTORIZADA = "usp_UpdatePersonasAutorizadas";
		private const String SP_INSERT_PERSONA_AUTORIZADA = "usp_CreatePersonasAutorizadas";
		private const String SP_SEARCH_PERSONA_AUTORIZADA_BY_CURP = "usp_ReadPersonasAutorizadasCvePersona";
		private const String SP_SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO = "usp_ReadPersonasAutorizadasMenor";
		private const String SP_UPDATE_DELETE_PERSONA_AUTORIZADA = "usp_DeletecredencialesNinosResponsable";
		/// <summary>
		/// Run through ExecuteScalar by CREATE_OIDCLAVE_PERSONA_AUTORIZADA. Its first returned
		/// value is converted to a long.
		/// </summary>
		private const String SP_CREATE_OIDCLAVE_PERSONA_AUTORIZADA = "usp_ReadPersonasAutorizadasConsecutivo";

		/// <summary>
		/// Used by SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA, which finds a person by that person's
		/// own CURP rather than by a child's.
		/// </summary>
		private const String SP_SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA = "usp_ReadPersonaAutorizadaHuella";
        /// <summary>
        /// Run through ExecuteScalar by COUNT_EXISTS_PERSONA_AUTORIZADA. The scalar is read as the
        /// number of matching records.
        /// </summary>
        private const String SP_COUNT_EXISTS_PERSONA_AUTORIZADA = "usp_ReadPersonaAutorizadaCurp";

		/// <summary>
		/// Read and update pair used by SEARCH_PERSONA_AUTORIZADA_SYNC and
		/// UPDATE_PERSONA_AUTORIZADA_SYNC.
		/// </summary>
		private const String SP_SEARCH_PERSONA_AUTORIZADA_SYNC = "usp_ReadSyncPersonasAutorizadas";
		private const String SP_UPDATE_PERSONA_AUTORIZADA_SYNC = "usp_UpdateSyncPersonasAutorizadas";

		/// <summary>
		/// Stores nothing itself and passes the connection and transaction to AbstractDao. The
		/// caller owns both objects and decides when to commit or close them.
		/// </summary>
		public PersonaAutorizadaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }
 
		/// <summary>
		/// Obtiene la información General de un conjunto de <see cref="PersonaAutorizadaDto"/> 
		/// a partir de los criterios de búsqueda apellidoPaterno, apellidoMaterno, nombre.
		/// </summary>
		/// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la búsqueda 
        ///                       </param>
		/// <returns>Lista de objetos <see cref="PersonaAutorizadaDto"/></returns>
		public List<PersonaAutorizadaDto> SEARCH_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
		{
			// Starts empty so the log line still has a value if the exception happens before the
			// call text is built.
			string cadena_ejecucion = "";
			try
			{
				SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONA_AUTORIZADA);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				// Binding is by parameter name, so each name string must match the procedure's
				// declared parameter exactly. How a null DTO field is sent depends on
				// NewInputParameter.
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
				// The DTO's sCURP is sent under a child-CURP parameter name here, so this one
				// field doubles as a filter on the child.
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURP));

				// Only used for logging and never executed. Null fields print as the word null and
				// values are not quoted. For example, with sApellidoPaterno "ABC" and the rest
				// null, the text is "usp_ReadPersonasAutorizadasGet @p_cApellidoPaterno = ABC,
				// @p_cApellidoMaterno = null, @p_cNombre = null, @p_cCURPNino = null".
				cadena_ejecucion = SP_SEARCH_PERSONA_AUTORIZADA + " @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCURPNino = " + (dto.sCURP == null ? "null" : dto.sCURP);

				SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
				
				List<PersonaAutorizadaDto> listDtos = new List<PersonaAutorizadaDto>();
				
				// Each row becomes a new DTO. When the procedure returns no rows the result is an
				// empty list, not null.
				while (sqlDataReader.Read())
				{
					PersonaAutorizadaDto personaAutorizadaDto;
					// indiceConsulta is always 0, so the offsets are fixed column ordinals. The
					// procedure must return the key, paternal surname, maternal surname, name and
					// CURP in that order, or fields are silently swapped.
					Int32 indiceConsulta = 0;
					
					personaAutorizadaDto = new PersonaAutorizadaDto();
					personaAutorizadaDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta);
					personaAutorizadaDto.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 1);
					personaAutorizadaDto.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 2);
					personaAutorizadaDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 3);
					personaAutorizadaDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 4);

					listDtos.Add(personaAutorizadaDto);
				}
				
				// Closes the reader on the success path so the shared connection can run another
				// command.
				sqlDataReader.Close();
				
				return listDtos;
			}
			catch (SqlException ex)
			{
				// Only SqlException is caught, logged with the call text and rethrown. Any other
				// exception leaves the method without a log entry.
				CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA : " + cadena_ejecucion + " | Error: " + ex.Message);
                throw ex;
			}

		}

		/// <summary>
		/// Obtiene la información General de una <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.
		/// </summary>
		/// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la búsqueda de un
		///                        <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.</param>
		/// <returns>Un objeto <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.</returns>
		public PersonaAutorizadaDto SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(PersonaAutorizadaDto dto)
		{
			string cadena_ejecucion = "";
			
			try
			{
				// Stays null unless exactly one row comes back. See the row check after the loop.
				PersonaAutorizadaDto registro = null;
				
				SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONA_AUTORIZADA_BY_CLAVE);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));

				cadena_ejecucion = SP_SEARCH_PERSONA_AUTORIZADA_BY_CLAVE + " @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);

				// Counts rows read. The return decision depends on this count, not on whether
				// auxdto is filled.
				Int32 contador = 0;
				SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
				
				// Replaced on every row, so after the loop it holds the last row read.
				PersonaAutorizadaDto auxdto = new PersonaAutorizadaDto();
		
				while (sqlDataReader.Read())
				{
					Int32 indiceConsulta = 0;
					
					auxdto = new PersonaAutorizadaDto();
					// Sixteen columns at fixed ordinals 0 to 15. The procedure's column order must
					// match this list exactly.
					auxdto.sCvePersonaAutorizada = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta);
					auxdto.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 1);
					auxdto.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 2);
					auxdto.sNombre = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 3);
					auxdto.sCalle = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 4);
					auxdto.sNumeroExterior = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 5);
					auxdto.sNumeroInterior = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 6);
					auxdto.sColonia = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 7);
					auxdto.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 8);
					auxdto.sTelefonoCasa = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 9);
					auxdto.sTelefonoTrabajo = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 10);
					auxdto.sExtension = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 11);
					// Ordinals 12 and 13 are read as small integers. The column at ordinal 14, the
					// CURP, comes after them, not beside the name fields.
					auxdto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(sqlDataReader, indiceConsulta + 12);
					auxdto.siCveMunicipio = DBNullToNotNull.GetSmallInt(sqlDataReader, indiceConsulta + 13);
					auxdto.sCURP = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 14);
					// The photo is the last column, at ordinal 15.
					auxdto.btFoto = DBNullToNotNull.GetByte(sqlDataReader, indiceConsulta + 15);
					
					contador += 1;
				}
				
				sqlDataReader.Close();
				
				// Zero rows returns null. Exactly one row returns that row. Two rows also return
				// null, even though auxdto then holds the second row. So null means "not found or
				// not unique", and a caller cannot tell the two apart.
				if (contador == 1)
					registro = auxdto;
				else
				{
					registro = null;
				}
				return registro;
			}
			catch (SqlException e)
			{
				CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_BY_CLAVE : " + cadena_ejecucion + " | Error: " + e.Message);
				throw e;
			}
		}
				
		/// <summary>
		/// Elimina una <see cref="PersonaAutorizadaDto"/> a partir de la clave .
		/// </summary>
		/// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la eliminación de un
		///                        <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.</param>
		/// <returns>Devuelve si se realizó la eliminación del registro o no.</returns>
		public Boolean DELETE_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
		{
			string cadena_ejecucion = "";

			try
			{
				SqlCommand sqlCommand = GetNewCommand(SP_DELETE_PERSONA_AUTORIZADA);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));

				// Only the key is logged, because it is the only parameter.
				cadena_ejecucion = SP_DELETE_PERSONA_AUTORIZADA + " @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);

				// The result is true whenever ExecuteNonQuery returns. The affected-row count is
				// discarded, so a key that matches no row still gives true. The only other outcome
				// is an exception, so false never comes back.
				Boolean retorno = false;
				sqlCommand.ExecuteNonQuery();
				retorno = true;

				return retorno;
			}
			catch (SqlException e)
			{
				CommonLogger.EscribeLog("PersonaAutorizadaDao - DELETE_PERSONA_AUTORIZADA : " + cadena_ejecucion + " | Error: " + e.Message);
				throw e;
			}		
		}

		/// <summary>
		/// Actualiza la información de un <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.
		/// </summary>
		/// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la actualización de un
		///                        <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.</param>
		/// <returns>Devuelve si se realizó la actualización del registro o no.</returns>
		public Boolean UPDATE_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
		{
			string cadena_ejecucion = "";
			
			try
			{
				SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PERSONA_AUTORIZADA);
				sqlCommand.CommandType = CommandType.StoredProcedure;
                // The photo is bound as SqlDbType.Image and the two location codes as SmallInt.
                // Parameters are matched by name, so their order here can differ from
                // INSERT_PERSONA_AUTORIZADA without effect.
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));
				// The key parameter is bound among the data fields. By name it is the value that
				// identifies the row the procedure changes.
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cTelefonoCasa", SqlDbType.VarChar, dto.sTelefonoCasa));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cTelefonoTrabajo", SqlDbType.VarChar, dto.sTelefonoTrabajo));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cExtension", SqlDbType.VarChar, dto.sExtension));

                // Builds the same name-and-value text for all sixteen parameters. The two
                // small-integer fields and the photo are turned into text with ToString.
                cadena_ejecucion = SP_UPDATE_PERSONA_AUTORIZADA + " @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString()) + ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) + ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) + ",@p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) + ", @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP) + ", @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada) + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) + ", @p_cTelefonoCasa = " + (dto.sTelefonoCasa == null ? "null" : dto.sTelefonoCasa) + ", @p_cTelefonoTrabajo = " + (dto.sTelefonoTrabajo == null ? "null" : dto.sTelefonoTrabajo) + ", @p_cExtension = " + (dto.sExtension == null ? "null" : dto.sExtension);

				Boolean retorno = false;
				// The returned row count is kept in a local and not inspected. True comes back
				// even when no row has the given key.
				var count = sqlCommand.ExecuteNonQuery();
				retorno = true;

				return retorno;
			}
			catch (SqlException e)
			{
				CommonLogger.EscribeLog("PersonaAutorizadaDao - UPDATE_PERSONA_AUTORIZADA : " + cadena_ejecucion + " | Error: " + e.Message);
				throw e;
			}
		}

		/// <summary>
		/// Inserta un/a nueva <see cref="PersonaAutorizadaDto"/> .
		/// </summary>
        /// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la inserción de un
        ///                                     <see cref="PersonaAutorizadaDto"/> .</param>
		/// <returns>Devuelve si se realizó la inserción del registro o no.</returns>
		public Boolean INSERT_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
		{
			string cadena_ejecucion = "";
			
			try
			{
				SqlCommand sqlCommand = GetNewCommand(SP_INSERT_PERSONA_AUTORIZADA);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				// The key comes from the DTO and is not generated here. The caller must set
				// sCvePersonaAutorizada before calling.
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cTelefonoCasa", SqlDbType.VarChar, dto.sTelefonoCasa));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cTelefonoTrabajo", SqlDbType.VarChar, dto.sTelefonoTrabajo));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cExtension", SqlDbType.VarChar, dto.sExtension));
				// The location codes are SmallInt parameters, so values outside the 16-bit range
				// cannot be sent as they are.
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));
                // The photo goes as an Image parameter, bound last. Order has no effect because
                // binding is by name.
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));

                // Lists the parameters in the same order they were added, for the log only.
                cadena_ejecucion = SP_INSERT_PERSONA_AUTORIZADA + " @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada) + ", @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) + ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) + ", @p_cTelefonoCasa = " + (dto.sTelefonoCasa == null ? "null" : dto.sTelefonoCasa) + ", @p_cTelefonoTrabajo = " + (dto.sTelefonoTrabajo == null ? "null" : dto.sTelefonoTrabajo) + ", @p_cExtension = " + (dto.sExtension == null ? "null" : dto.sExtension) + ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) + ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) + ", @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString());

				Boolean retorno = false;
				// A duplicate key or another constraint failure in the procedure surfaces as a
				// SqlException through the catch below. Otherwise the result is true.
				sqlCommand.ExecuteNonQuery();
				retorno = true;

				return retorno;
			}
			catch (SqlException e)
			{
				CommonLogger.EscribeLog("PersonaAutorizadaDao - INSERT_PERSONA_AUTORIZADA : " + cadena_ejecucion + " | Error: " + e.Message);
				throw e;
			}
		}

        /// <summary>
        /// Obtiene un la Información de Persona Autorizada a partir del <see cref="PersonaAutorizadaDto"/>  sCURP.
        /// </summary>
        /// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la búsqueda de información de Persona Autorizada a partir de la
        /// <see cref="PersonaAutorizadaDto"/>  sCURP.</param>
        /// <returns>Un objeto que contiene la Información de Persona Autorizada de un Niño en específico.</returns>
        public List<PersonaAutorizadaExtendedDto> SEARCH_PERSONA_AUTORIZADA_BY_CURP(PersonaAutorizadaDto dto)
		{
			string cadena_ejecucion = "";

			try
			{
                // Looks up the authorized persons linked to a child, using the DTO's sCURP as the
                // child's CURP. It returns the extended DTO type, which carries fields the base
                // DTO does not.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONA_AUTORIZADA_BY_CURP);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURP));

				cadena_ejecucion = SP_SEARCH_PERSONA_AUTORIZADA_BY_CURP + " @p_cCURPNino = " + (dto.sCURP == null ? "null" : dto.sCURP);

				SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
				
				List<PersonaAutorizadaExtendedDto> listDtos = new List<PersonaAutorizadaExtendedDto>();
				
				// Zero rows gives an empty list. The method never returns null.
				while (sqlDataReader.Read())
				{
					PersonaAutorizadaExtendedDto personaAutorizadaExtendedDto;
					Int32 indiceConsulta = 0;
					
					personaAutorizadaExtendedDto = new PersonaAutorizadaExtendedDto();
					// Five columns at fixed ordinals: key, name, address, relationship, and
					// relationship key. The relationship text and its key are separate columns
					// read as strings.
					personaAutorizadaExtendedDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta);
                    personaAutorizadaExtendedDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 1);
                    personaAutorizadaExtendedDto.sDomicilio = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 2);
                    personaAutorizadaExtendedDto.sParentesco = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 3);
                    personaAutorizadaExtendedDto.sCveParentesco = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 4);
					
					listDtos.Add(personaAutorizadaExtendedDto);
				}
				
				sqlDataReader.Close();
				
				return listDtos;
			}
			catch (SqlException ex)
			{
				CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_BY_CURP : " + cadena_ejecucion + " | Error: " + ex.Message);
                throw ex;
			}
		}

		/// <summary>
		/// Obtiene la clave y el nombre de un conjunto de <see cref="PersonaAutorizadaDto"/>  para cargar un combo.
		/// </summary>
		/// <returns>Lista de objetos <see cref="PersonaAutorizadaDto"/> </returns>
		public List<PersonaAutorizadaDto> SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO()
		{
			string cadena_ejecucion = "";
			
			try
			{
				// Takes no parameters, so the log text is just the procedure name.
				SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				
				cadena_ejecucion = SP_SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO;

				SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
				
				List<PersonaAutorizadaDto> listDtos = new List<PersonaAutorizadaDto>();
				
				while (sqlDataReader.Read())
				{
					PersonaAutorizadaDto personaAutorizadaDto;
					Int32 indiceConsulta = 0;
					
					personaAutorizadaDto = new PersonaAutorizadaDto();
					// Only the key and the name are filled. Every other field of the new DTO keeps
					// its default.
					personaAutorizadaDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta);
					personaAutorizadaDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 1);
				
					listDtos.Add(personaAutorizadaDto);
				}
				
				// The reader is closed before the list is returned, so the connection is free for
				// the next command.
				sqlDataReader.Close();
				
				return listDtos;
			}
			catch (SqlException ex)
			{
				CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO : " + cadena_ejecucion + " | Error: " + ex.Message);
                throw ex;
			}
		}
		
		/// <summary>
		/// Actualiza la información de un <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.
		/// </summary>
		/// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la actualización de un
		///                        <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.</param>
		/// <returns>Devuelve si se realizó la actualización del registro o no.</returns>
		public Boolean UPDATE_DELETE_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
		{
			string cadena_ejecucion = "";
			
			try
			{
				SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_DELETE_PERSONA_AUTORIZADA);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				// Sends two values: the person key, and the DTO's sCURP under the parameter name
				// @p_cCurpnino. Both must be set for the procedure to receive a complete pair.
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURP));
				
                // Logs both values. A null in either prints as the word null.
                cadena_ejecucion = SP_UPDATE_DELETE_PERSONA_AUTORIZADA + " @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada) + ", @p_cCurpnino = " + (dto.sCURP == null ? "null" : dto.sCURP);

				// As with the other non-query methods, the result is true on any return and the
				// affected-row count is ignored.
				Boolean retorno = false;
				sqlCommand.ExecuteNonQuery();
				retorno = true;

				return retorno;
			}
			catch (SqlException e)
			{
				CommonLogger.EscribeLog("PersonaAutorizadaDao - UPDATE_DELETE_PERSONA_AUTORIZADA : " + cadena_ejecucion + " | Error: " + e.Message);
				throw e;
			}
		}

		/// <summary>
		/// Runs the consecutive procedure and converts its scalar with Convert.ToInt64.
		/// ExecuteScalar gives the first column of the first row, or null when there are no rows,
		/// and Convert.ToInt64(null) is 0. A DBNull value makes Convert throw InvalidCastException,
		/// which is not a SqlException, so it passes without being logged. An int 42 becomes 42L.
		/// </summary>
		public long CREATE_OIDCLAVE_PERSONA_AUTORIZADA()
		{
			string cadena_ejecucion = "";
			
			try
			{
				SqlCommand sqlCommand = GetNewCommand(SP_CREATE_OIDCLAVE_PERSONA_AUTORIZADA);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				// The procedure takes no parameters, so its name alone is the logged call text.
				cadena_ejecucion = SP_CREATE_OIDCLAVE_PERSONA_AUTORIZADA;
				long cveMaximo = 0;
				cveMaximo = Convert.ToInt64(sqlCommand.ExecuteScalar());

				return cveMaximo;
			}
			catch (SqlException e)
			{
                CommonLogger.EscribeLog("PersonaAutorizadaDao - CREATE_OIDCLAVE_PERSONA_AUTORIZADA : " + cadena_ejecucion + " | Error: " + e.Message);
				throw e;
			}
		}

        /// <summary>
        /// Obtiene la información General de una <see cref="PersonaAutorizadaDto"/>  a partir de la CURP de la Persona Autorizada.
        /// </summary>
        /// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la búsqueda de un
        ///                        <see cref="PersonaAutorizadaDto"/>  a partir de la CURP </param>
        /// <returns>Un objeto <see cref="PersonaAutorizadaDto"/>  a partir de la CURP.</returns>
        public PersonaAutorizadaDto SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA(PersonaAutorizadaDto dto)
        {
            string cadena_ejecucion = "";

            try
            {
                // Null unless exactly one row matches. This follows the same single-row rule as
                // SEARCH_PERSONA_AUTORIZADA_BY_CLAVE.
                PersonaAutorizadaDto registro = null;

                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Searches by the authorized person's own CURP under @p_cCURP.
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));

                // cadena_ejecucion is not assigned in this method. On SqlException the log line
                // holds only the method prefix and the error message.
                Int32 contador = 0;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                PersonaAutorizadaDto auxdto = new PersonaAutorizadaDto();

                while (sqlDataReader.Read())
                {
                    Int32 indiceConsulta = 0;

                    auxdto = new PersonaAutorizadaDto();
                    // The column order differs from the lookup by key: CURP first, then name, key,
                    // sNombreAseg and photo at ordinals 0 to 4. The address and location fields
                    // stay at their defaults.
                    auxdto.sCURP = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta);
                    auxdto.sNombre = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 1);
                    auxdto.sCvePersonaAutorizada = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 2);
                    auxdto.sNombreAseg = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 3);
                    auxdto.btFoto = DBNullToNotNull.GetByte(sqlDataReader, indiceConsulta + 4);
                    contador = contador + 1;
                }

                sqlDataReader.Close();

                // Zero or several rows give null and one row gives the DTO. A CURP shared by two
                // records therefore reads as not found.
                if (contador == 1)
                    registro = auxdto;
                else
                {
                    registro = null;
                }
                return registro;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA : " + cadena_ejecucion + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Obtiene la cantidad de registros de <see cref="PersonaAutorizadaDto"/>  con la CURP de la Persona Autorizada.
        /// </summary>
        /// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la búsqueda de un
        ///                        <see cref="PersonaAutorizadaDto"/>  a partir de la CURP </param>
        /// <returns>La cantidad de registros encontrados.</returns>
        public long COUNT_EXISTS_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
        {
            string cadena_ejecucion = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_COUNT_EXISTS_PERSONA_AUTORIZADA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The DTO's sCURP is the only input. Other fields of the DTO are ignored.
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));

                cadena_ejecucion = SP_COUNT_EXISTS_PERSONA_AUTORIZADA + " @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP);

                long cantidad = 0;
                // The scalar's first value becomes a long. If the procedure returns 2, the result
                // is 2. If it returns no rows, ExecuteScalar gives null and the result is 0. A
                // DBNull throws InvalidCastException, which is not caught here.
                cantidad = Convert.ToInt64(sqlCommand.ExecuteScalar());

                return cantidad;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("PersonaAutorizadaDao - COUNT_EXISTS_PERSONA_AUTORIZADA : " + cadena_ejecucion + " | Error: " + e.Message);
                throw e;
            }
        }

		/// <summary>
		/// Obtiene la información General de un conjunto de <see cref="PersonaAutorizadaDto"/>  pendientes de sincronizar.
		/// </summary>
		/// <returns>Lista de objetos <see cref="PersonaAutorizadaDto"/> </returns>
		public List<PersonaAutorizadaDto> SEARCH_PERSONA_AUTORIZADA_SYNC()
		{
			string cadena_ejecucion = "";
			
			try
			{
				// Takes no parameters. The procedure decides which rows are returned.
				SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONA_AUTORIZADA_SYNC);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				
				cadena_ejecucion = SP_SEARCH_PERSONA_AUTORIZADA_SYNC;

				// Counts rows, but the count does not affect the returned list.
				Int32 contador = 0;
				SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
				
				List<PersonaAutorizadaDto> listDtos = new List<PersonaAutorizadaDto>();
				
				while (sqlDataReader.Read())
				{
					PersonaAutorizadaDto personaAutorizadaDto;
					Int32 indiceConsulta = 0;
					
					personaAutorizadaDto = new PersonaAutorizadaDto();
					// Fifteen columns at ordinals 0 to 14, in yet another order: CURP first, the
					// key at ordinal 3, and the two small-integer location codes last. No photo is
					// read, so btFoto stays at its default.
					personaAutorizadaDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta);
                    personaAutorizadaDto.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 1);
                    personaAutorizadaDto.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 2);
                    personaAutorizadaDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 3);
                    personaAutorizadaDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 4);
                    personaAutorizadaDto.sCalle = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 5);
                    personaAutorizadaDto.sNumeroExterior = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 6);
                    personaAutorizadaDto.sNumeroInterior = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 7);
                    personaAutorizadaDto.sColonia = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 8);
                    personaAutorizadaDto.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 9);
                    personaAutorizadaDto.sTelefonoCasa = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 10);
                    personaAutorizadaDto.sTelefonoTrabajo = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 11);
                    personaAutorizadaDto.sExtension = DBNullToNotNull.GetString(sqlDataReader, indiceConsulta + 12);
                    personaAutorizadaDto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(sqlDataReader, indiceConsulta + 13);
                    personaAutorizadaDto.siCveMunicipio = DBNullToNotNull.GetSmallInt(sqlDataReader, indiceConsulta + 14);
				
					// Each row is appended. When nothing is returned the result is an empty list.
					listDtos.Add(personaAutorizadaDto);
                    contador = contador + 1;
				}
				
				sqlDataReader.Close();
				
				return listDtos;
			}
			catch (SqlException ex)
			{
				CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_SYNC : " + cadena_ejecucion + " | Error: " + ex.Message);
                throw ex;
			}
		}

		/// <summary>
		/// Actualiza la información de un <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.
		/// </summary>
		/// <param name="dto">Objeto que contiene los atributos necesarios para poder realizar la actualización de un
		///                        <see cref="PersonaAutorizadaDto"/>  a partir de la clave dto.sCvePersonaAutorizada.</param>
		/// <returns>Devuelve si se realizó la actualización del registro o no.</returns>
		public Boolean UPDATE_PERSONA_AUTORIZADA_SYNC(PersonaAutorizadaDto dto)
		{
			string cadena_ejecucion = "";
			
			try
			{
				SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PERSONA_AUTORIZADA_SYNC);
				sqlCommand.CommandType = CommandType.StoredProcedure;
				// The parameter name has no c after p_, unlike the other methods. Because binding
				// is by name, it must match this procedure's declaration exactly.
				sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_CvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));

				cadena_ejecucion = SP_UPDATE_PERSONA_AUTORIZADA_SYNC + " @p_CvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);

				Boolean retorno = false;
				// The affected-row count is not checked. True comes back whenever the call
				// returns.
				var count = sqlCommand.ExecuteNonQuery();
				retorno = true;

				return retorno;
			}
			catch (SqlException e)
			{
				CommonLogger.EscribeLog("PersonaAutorizadaDao - UPDATE_PERSONA_AUTORIZADA_SYNC : " + cadena_ejecucion + " | Error: " + e.Message);
				// Unlike every other method here, this throws a new plain System.Exception whose
				// message repeats the logged text. A caller catching SqlException will not catch
				// it and must catch Exception instead.
				throw new System.Exception("PersonaAutorizadaDao - UPDATE_PERSONA_AUTORIZADA_SYNC : " + cadena_ejecucion + " | Error: " + e.Message);
            }
		}
	}
}
