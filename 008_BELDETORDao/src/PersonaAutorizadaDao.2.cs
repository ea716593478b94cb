/*
 * Reads and writes authorized-person records by calling SQL Server stored procedures over a
 * connection and transaction handed in at construction. Every method follows the same path: get a
 * command from the base class, set it to stored-procedure mode, bind values from a
 * PersonaAutorizadaDto as named parameters, execute, then map result columns back into DTOs by
 * position. Alongside the real parameters, most methods build a readable commandText string that
 * is used only in the log entry written when a SqlException is caught. A SqlException is then
 * rethrown, so callers still see the failure. The read methods depend on each procedure's column
 * order matching the order the fields are read here.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{


    //***********************************************************************
    // <summary>
    //    Clase que se encarga de hacer comunicación con la base de datos
    // y realizar las operaciones para las Personas Autorizadas
    // </summary>   
    //***********************************************************************
    public class PersonaAutorizadaDao:AbstractDao
    {
      
        /// <summary>
        /// Names of the stored procedures each method runs, passed to GetNewCommand. Several
        /// methods also hard-code the same names in their log text, so a procedure rename should
        /// update both places.
        /// </summary>
        private const String SP_SEARCH_PERSONA_AUTORIZADA = "usp_ReadPersonasAutorizadasGet";
        private const String SP_SEARCH_PERSONA_AUTORIZADA_BY_CLAVE = "usp_ReadPersonaAutorizadaByCvePersona";
        private const String SP_DELETE_PERSONA_AUTORIZADA = "usp_DeletePersonasAutorizadas";
        private const String SP_UPDATE_PERSONA_AUTORIZADA = "usp_UpdatePersonasAutorizadas";
        private const String SP_INSERT_PERSONA_AUTORIZADA = "usp_CreatePersonasAutorizadas";
        private const String SP_SEARCH_PERSONA_AUTORIZADA_BY_CURP = "usp_ReadPersonasAutorizadasCvePersona";
        private const String SP_SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO = "usp_ReadPersonasAutorizadasMenor";
        private const String SP_UPDATE_DELETE_PERSONA_AUTORIZADA = "usp_DeletecredencialesNinosResponsable";
        private const String SP_CREATE_OIDCLAVE_PERSONA_AUTORIZADA = "usp_ReadPersonasAutorizadasConsecutivo";
        private const String SP_SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA = "usp_ReadPersonaAutorizadaHuella";
        private const String SP_COUNT_EXISTS_PERSONA_AUTORIZADA = "usp_ReadPersonaAutorizadaCurp";
        private const String SP_SEARCH_PERSONA_AUTORIZADA_SYNC = "usp_ReadSyncPersonasAutorizadas";
        private const String SP_UPDATE_PERSONA_AUTORIZADA_SYNC = "usp_UpdateSyncPersonasAutorizadas";

        /// <summary>
        /// Connection and transaction go straight to the base class. Nothing in this class opens,
        /// commits, rolls back or disposes them, so the caller owns their lifetime and the commit
        /// or rollback of any writes done here.
        /// </summary>
        public PersonaAutorizadaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

       /// <summary>
       /// Searches by the four dto fields bound below: paternal surname, maternal surname, given
       /// name and child CURP. Each row becomes a DTO holding only the key, the three name parts
       /// and the CURP. If no rows match, an empty list comes back, not null.
       /// </summary>
       public List<PersonaAutorizadaDto> SEARCH_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
        {

            // Set before the try so the catch block can log it. It stays empty if the failure
            // happens before it is assigned.
            String commandText = "";
            try
            {
                SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_SEARCH_PERSONA_AUTORIZADA);
                command.CommandType = System.Data.CommandType.StoredProcedure;

                
                command.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoPaterno", System.Data.SqlDbType.VarChar, dto.sApellidoPaterno));
                command.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoMaterno", System.Data.SqlDbType.VarChar, dto.sApellidoMaterno));
                command.Parameters.Add(AbstractDao.NewInputParameter("@p_cNombre", System.Data.SqlDbType.VarChar, dto.sNombre));
                command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURP));

                // Log text only; it is never executed. A null field is written as the word null,
                // so a search with only a surname logs, for example,
                // "usp_ReadPersonasAutorizadasGet @p_cApellidoPaterno = Lopez, @p_cApellidoMaterno
                // = null, ...".
                commandText = "usp_ReadPersonasAutorizadasGet"
                                + " @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno)

                                + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno)

                                + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                                + ", @p_cCURPNino = " + (dto.sCURP == null ? "null" : dto.sCURP);
    
                
                // The reader runs on the shared connection. It is closed below before returning so
                // that another command can run on the same connection.
                SqlDataReader reader = command.ExecuteReader();
                List<PersonaAutorizadaDto> list = new List<PersonaAutorizadaDto>();
                while (reader.Read())
                {
                    PersonaAutorizadaDto personasAutorizadasDto;
                    // The column index restarts at 0 for each row. The five reads below must
                    // follow the procedure's column order: key, paternal surname, maternal
                    // surname, name, CURP.
                    int counter = 0;
                    personasAutorizadasDto = new PersonaAutorizadaDto();
                    personasAutorizadasDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, counter++);                    
                    personasAutorizadasDto.sApellidoPaterno = DBNullToNotNull.GetString(reader, counter++);
                    personasAutorizadasDto.sApellidoMaterno = DBNullToNotNull.GetString(reader, counter++);
                    personasAutorizadasDto.sNombre = DBNullToNotNull.GetString(reader, counter++);                    
                    personasAutorizadasDto.sCURP = DBNullToNotNull.GetString(reader, counter++);

                    list.Add(personasAutorizadasDto);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                // Logs the method name, the readable call text and the SQL error message, then
                // rethrows. Exceptions other than SqlException skip this log and propagate
                // unchanged.
                CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

       /// <summary>
       /// Loads the full record for one key, including address, phones, state and municipality
       /// codes, CURP and photo. It returns null unless the procedure yields exactly one row.
       /// </summary>
       public PersonaAutorizadaDto SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(PersonaAutorizadaDto dto)
       {
           String commandText = "";
           try
           {
               PersonaAutorizadaDto personasAutorizadasDto = null;
               SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_SEARCH_PERSONA_AUTORIZADA_BY_CLAVE);
               command.CommandType = System.Data.CommandType.StoredProcedure;
               
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", System.Data.SqlDbType.VarChar, dto.sCvePersonaAutorizada));

               commandText = "usp_ReadPersonaAutorizadaByCvePersona"
                                    + " @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);
               // Counts the rows read, so the result can be rejected when the key matches no row
               // or more than one.
               Int32 counter2=0;

               SqlDataReader reader = command.ExecuteReader();
               // Each row overwrites this variable, so after the loop it holds the last row read.
               // It is returned only when exactly one row was read.
               PersonaAutorizadaDto sql = new PersonaAutorizadaDto();               
               while (reader.Read())
               {
                   int counter = 0;
                   sql = new PersonaAutorizadaDto();
                   // Sixteen positional reads. Column 0 is the key, 1–3 are the name parts, 4–11
                   // are address and phone text, 12–13 are small-integer codes, 14 is the CURP and
                   // 15 is the photo.
                   sql.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, counter++);
                   sql.sApellidoPaterno = DBNullToNotNull.GetString(reader, counter++);
                   sql.sApellidoMaterno = DBNullToNotNull.GetString(reader, counter++);
                   sql.sNombre = DBNullToNotNull.GetString(reader, counter++);                   
                   sql.sCalle = DBNullToNotNull.GetString(reader, counter++);
                   sql.sNumeroExterior = DBNullToNotNull.GetString(reader, counter++);
                   sql.sNumeroInterior = DBNullToNotNull.GetString(reader, counter++);
                   sql.sColonia = DBNullToNotNull.GetString(reader, counter++);
                   sql.sCodigoPostal = DBNullToNotNull.GetString(reader, counter++);
                   sql.sTelefonoCasa = DBNullToNotNull.GetString(reader, counter++);
                   sql.sTelefonoTrabajo = DBNullToNotNull.GetString(reader, counter++);
                   sql.sExtension = DBNullToNotNull.GetString(reader, counter++);
                   sql.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(reader, counter++);
                   sql.siCveMunicipio = DBNullToNotNull.GetSmallInt(reader, counter++);
                   sql.sCURP = DBNullToNotNull.GetString(reader, counter++);
                   sql.btFoto = DBNullToNotNull.GetByte(reader, counter++);
                   counter2++;
               }
               reader.Close();
               // Example: a key that matches two rows leaves counter2 at 2, so null is returned
               // even though sql holds the second row. Zero rows also gives null.
               if (counter2 == 1)
                   personasAutorizadasDto = sql;
               else
               {
                   personasAutorizadasDto = null;
               }
               
               return personasAutorizadasDto;
           }
           catch (SqlException ex)
           {
               CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_BY_CLAVE : " + commandText + " | Error: " + ex.Message);
               throw ex;
           }
       }

       /// <summary>
       /// Deletes the record identified by sCvePersonaAutorizada; it binds no other field.
       /// </summary>
       public Boolean DELETE_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
       {

           String commandText = "";
           try
           {
               SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_DELETE_PERSONA_AUTORIZADA);
               command.CommandType = System.Data.CommandType.StoredProcedure;


               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", System.Data.SqlDbType.VarChar, dto.sCvePersonaAutorizada));

               commandText = "usp_DeletePersonasAutorizadas"
                                    + " @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);

               Boolean res = false;
               // The rows-affected count is discarded. The method returns true whenever the call
               // completes without an exception, including when no row matched the key.
               command.ExecuteNonQuery(); 
               {
                   res = true;
               }
               return res;
           }
           catch (SqlException ex)
           {
               CommonLogger.EscribeLog("PersonaAutorizadaDao - DELETE_PERSONA_AUTORIZADA : " + commandText + " | Error: " + ex.Message);
               throw ex;
           }
       }

       /// <summary>
       /// Overwrites all stored fields of the person identified by sCvePersonaAutorizada with the
       /// dto's values, including the photo. Because every field is sent, a caller must fill the
       /// whole dto first, not only the changed fields.
       /// </summary>
       public Boolean UPDATE_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
       {

           String commandText = "";
           try
           {
               SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_UPDATE_PERSONA_AUTORIZADA);
               command.CommandType = System.Data.CommandType.StoredProcedure;

               // Parameters go to the stored procedure by name, so the order of these Add calls
               // does not have to match the procedure's declared order. Only the names must match.
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_pFoto", System.Data.SqlDbType.Image, dto.btFoto));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveEntidadFederativa", System.Data.SqlDbType.SmallInt, dto.siCveEntidadFederativa));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveMunicipio", System.Data.SqlDbType.SmallInt, dto.siCveMunicipio));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoPaterno", System.Data.SqlDbType.VarChar, dto.sApellidoPaterno));                            
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoMaterno", System.Data.SqlDbType.VarChar, dto.sApellidoMaterno));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cNombre", System.Data.SqlDbType.VarChar, dto.sNombre));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCalle", System.Data.SqlDbType.VarChar, dto.sCalle));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cNumeroExterior", System.Data.SqlDbType.VarChar, dto.sNumeroExterior));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cNumeroInterior", System.Data.SqlDbType.VarChar, dto.sNumeroInterior));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cColonia", System.Data.SqlDbType.VarChar, dto.sColonia));               
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURP", System.Data.SqlDbType.VarChar, dto.sCURP));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", System.Data.SqlDbType.VarChar, dto.sCvePersonaAutorizada));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCodigoPostal", System.Data.SqlDbType.VarChar, dto.sCodigoPostal));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cTelefonoCasa", System.Data.SqlDbType.VarChar, dto.sTelefonoCasa));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cTelefonoTrabajo", System.Data.SqlDbType.VarChar, dto.sTelefonoTrabajo));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cExtension", System.Data.SqlDbType.VarChar, dto.sExtension));               

               // Log text only. For the photo, ToString on a byte array gives the type name, so
               // the log records that a photo was present but not its bytes. The small-integer
               // codes are written with ToString.
               commandText = "usp_UpdatePersonasAutorizadas"
                                    + " @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString())
                                    + ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString())
                                    + ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString())
                                    + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno)                                    
                                    + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno)
                                    + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                                    + ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle)
                                    + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior)
                                    + ",@p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior)
                                    + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia)                                    
                                    + ", @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP)
                                    + ", @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada)
                                    + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal)
                                    + ", @p_cTelefonoCasa = " + (dto.sTelefonoCasa == null ? "null" : dto.sTelefonoCasa)
                                    + ", @p_cTelefonoTrabajo = " + (dto.sTelefonoTrabajo == null ? "null" : dto.sTelefonoTrabajo)
                                    + ", @p_cExtension = " + (dto.sExtension == null ? "null" : dto.sExtension);
                                    

               Boolean res = false;
               // filasRetornadas is captured but not inspected. The method returns true for any
               // completed call, whether one row or zero rows changed.
               int filasRetornadas = command.ExecuteNonQuery(); 
               {
                   res = true;
               }
               return res;
           }
           catch (SqlException ex)
           {
               CommonLogger.EscribeLog("PersonaAutorizadaDao - UPDATE_PERSONA_AUTORIZADA : " + commandText + " | Error: " + ex.Message);
               throw ex;
           }
       }
        
       /// <summary>
       /// Creates a record from every dto field. The key in sCvePersonaAutorizada must already be
       /// filled in, because it is sent as a parameter like any other field.
       /// </summary>
       public Boolean INSERT_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
       {

           String commandText = "";
           try
           {
               SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_INSERT_PERSONA_AUTORIZADA);
               command.CommandType = System.Data.CommandType.StoredProcedure;
                
               // The key is supplied by the caller. CREATE_OIDCLAVE_PERSONA_AUTORIZADA returns a
               // number that can be used to build it before this call, within the same
               // transaction.
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", System.Data.SqlDbType.VarChar, dto.sCvePersonaAutorizada));                            
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURP", System.Data.SqlDbType.VarChar, dto.sCURP));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoPaterno", System.Data.SqlDbType.VarChar, dto.sApellidoPaterno));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cApellidoMaterno", System.Data.SqlDbType.VarChar, dto.sApellidoMaterno));               
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cNombre", System.Data.SqlDbType.VarChar, dto.sNombre));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCalle", System.Data.SqlDbType.VarChar, dto.sCalle));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cNumeroExterior", System.Data.SqlDbType.VarChar, dto.sNumeroExterior));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cNumeroInterior", System.Data.SqlDbType.VarChar, dto.sNumeroInterior));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cColonia", System.Data.SqlDbType.VarChar, dto.sColonia));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCodigoPostal", System.Data.SqlDbType.VarChar, dto.sCodigoPostal));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cTelefonoCasa", System.Data.SqlDbType.VarChar, dto.sTelefonoCasa));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cTelefonoTrabajo", System.Data.SqlDbType.VarChar, dto.sTelefonoTrabajo));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cExtension", System.Data.SqlDbType.VarChar, dto.sExtension));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveEntidadFederativa", System.Data.SqlDbType.SmallInt, dto.siCveEntidadFederativa));               
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveMunicipio", System.Data.SqlDbType.SmallInt, dto.siCveMunicipio));
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_pFoto", System.Data.SqlDbType.Image, dto.btFoto));

               // Log text in the same field order as the parameters above. Null fields appear as
               // null, and the photo appears as its type name, not its content.
               commandText = "usp_CreatePersonasAutorizadas"
                                    + " @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada)                                    
                                    + ", @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP)
                                    + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno)
                                    + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno)
                                    + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                                    + ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle)
                                    + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior)
                                    + ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior)
                                    + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia)
                                    + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal)
                                    + ", @p_cTelefonoCasa = " + (dto.sTelefonoCasa == null ? "null" : dto.sTelefonoCasa)
                                    + ", @p_cTelefonoTrabajo = " + (dto.sTelefonoTrabajo == null ? "null" : dto.sTelefonoTrabajo)
                                    + ", @p_cExtension = " + (dto.sExtension == null ? "null" : dto.sExtension)
                                    + ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString())
                                    + ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString())
                                    + ", @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString());                                    
               Boolean res = false;
               // Returns true for any insert that completes without an exception. A failed insert,
               // such as one rejected by the database, raises a SqlException and is logged below.
               int filasRetornadas = command.ExecuteNonQuery(); 
               {
                   res = true;
               }
               return res;

           }
           catch (SqlException ex)
           {
               CommonLogger.EscribeLog("PersonaAutorizadaDao - INSERT_PERSONA_AUTORIZADA : " + commandText + " | Error: " + ex.Message);
               throw ex;
           }
       }


        //  *************************************************
        //  Descripción: Obtiene las personas autorizadas por CURP de Niños
        //  *************************************************
        public List<PersonaAutorizadaExtendedDto> SEARCH_PERSONA_AUTORIZADA_BY_CURP(PersonaAutorizadaDto dto)
        {
            // Holds the readable call text for the log. It is assigned only after the parameter is
            // bound.
            String commandText = "";            
            
            try
            {
                SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_SEARCH_PERSONA_AUTORIZADA_BY_CURP);
                command.CommandType = System.Data.CommandType.StoredProcedure;


                // Only the child's CURP is bound, under the parameter name @p_cCURPNino. Any other
                // dto field is ignored.
                command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURP));
               
                commandText = "usp_ReadPersonasAutorizadasCvePersona"                                                                     
                                + " @p_cCURPNino = " + (dto.sCURP == null ? "null" : dto.sCURP);


                // The rows map to the extended DTO, which carries a single display name, a
                // combined address and the relationship description and code instead of separate
                // name and address parts.
                SqlDataReader reader = command.ExecuteReader();
                List<PersonaAutorizadaExtendedDto> list = new List<PersonaAutorizadaExtendedDto>();
                while (reader.Read())
                {
                    PersonaAutorizadaExtendedDto personasAutorizadasDto;
                    int counter = 0;
                    personasAutorizadasDto = new PersonaAutorizadaExtendedDto();
                    // Five positional columns: key, name, address, relationship text and
                    // relationship code. A change in the procedure's column order would shift
                    // these values silently without raising an error.
                    personasAutorizadasDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, counter++);                    
                    personasAutorizadasDto.sNombre = DBNullToNotNull.GetString(reader, counter++);
                    personasAutorizadasDto.sDomicilio = DBNullToNotNull.GetString(reader, counter++);
                    personasAutorizadasDto.sParentesco = DBNullToNotNull.GetString(reader, counter++);
                    personasAutorizadasDto.sCveParentesco = DBNullToNotNull.GetString(reader, counter++);

                    list.Add(personasAutorizadasDto);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_BY_CURP : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }


        //  *************************************************
        //  Descripción: Obtiene los datos de Persona Autorizada por Menor
        //  *************************************************
        public List<PersonaAutorizadaDto> SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO()
        {
            // Takes no input, and only the procedure name is logged on failure, because no
            // parameters are sent.
            String commandText = "";
            
            try
            {
                // Runs the list procedure with no parameters. Each row gives a key and a name,
                // which fit a key/label pair for a selection list.
                SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO);
                command.CommandType = System.Data.CommandType.StoredProcedure;

                commandText = PersonaAutorizadaDao.SP_SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO;

                SqlDataReader reader = command.ExecuteReader();
                List<PersonaAutorizadaDto> list = new List<PersonaAutorizadaDto>();
                while (reader.Read())
                {
                    PersonaAutorizadaDto personasAutorizadasDto;
                    int counter = 0;
                    personasAutorizadasDto = new PersonaAutorizadaDto();
                    // Only the key and name are filled. The other DTO fields stay at their default
                    // values.
                    personasAutorizadasDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, counter++);
                    personasAutorizadasDto.sNombre = DBNullToNotNull.GetString(reader, counter++);
                    list.Add(personasAutorizadasDto);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        
        /// <summary>
        /// Runs a procedure that receives both the person's key and a child's CURP, so it acts on
        /// the link between that person and that child, not on the person alone.
        /// </summary>
        public Boolean UPDATE_DELETE_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
        {

            String commandText = "";
            try
            {
                SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_UPDATE_DELETE_PERSONA_AUTORIZADA);
                command.CommandType = System.Data.CommandType.StoredProcedure;


                command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCvePersonaAutorizada", System.Data.SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                // The child's CURP is taken from dto.sCURP, the same field that holds the person's
                // own CURP in other methods. The caller must put the child's CURP there before
                // calling.
                command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpnino", System.Data.SqlDbType.VarChar, dto.sCURP));

                commandText = "usp_DeletecredencialesNinosResponsable"
                                     + " @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada)
                                     + ", @p_cCurpnino = " + (dto.sCURP == null ? "null" : dto.sCURP);

                Boolean res = false;
                // As with the other write methods, the rows-affected count is ignored and true is
                // returned for any completed call.
                command.ExecuteNonQuery(); 
                {
                    res = true;
                }
                return res;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaAutorizadaDao - UPDATE_DELETE_PERSONA_AUTORIZADA : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }


        //  *************************************************
        //  Descripción: Obtiene el ID de la clvae de persona Autorizada
        //  *************************************************
        public long CREATE_OIDCLAVE_PERSONA_AUTORIZADA()
        {
            // Returns the number the procedure produces as its first scalar value. Running it
            // inside the caller's transaction keeps it in the same unit of work as a following
            // INSERT_PERSONA_AUTORIZADA.
            String commandText = "";
            
            try
            {
                SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_CREATE_OIDCLAVE_PERSONA_AUTORIZADA);
                command.CommandType = System.Data.CommandType.StoredProcedure;
                
                commandText = PersonaAutorizadaDao.SP_CREATE_OIDCLAVE_PERSONA_AUTORIZADA;
                long res = 0;
                // ExecuteScalar returns the first column of the first row. If there are no rows it
                // gives null, which Convert.ToInt64 turns into 0. A DBNull result raises an
                // InvalidCastException, which this catch does not log.
                res = Convert.ToInt64(command.ExecuteScalar());
                return res;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaAutorizadaDao - CREATE_OIDCLAVE_PERSONA_AUTORIZADA : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Looks up one person by CURP and returns the CURP, name, key, a second name field
        /// (sNombreAseg) and the photo. Like the lookup by key, it returns null unless exactly one
        /// row matches.
        /// </summary>
        public PersonaAutorizadaDto SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA(PersonaAutorizadaDto dto)
        {
            String commandText = "";
            try
            {
                PersonaAutorizadaDto personasAutorizadasDto = null;
                SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA);
                command.CommandType = System.Data.CommandType.StoredProcedure;

                command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURP", System.Data.SqlDbType.VarChar, dto.sCURP));
                                
                // Row counter used by the exactly-one-row check below.
                Int32 counter2 = 0;

                SqlDataReader reader = command.ExecuteReader();
                PersonaAutorizadaDto sql = new PersonaAutorizadaDto();
                while (reader.Read())
                {
                    int counter = 0;
                    sql = new PersonaAutorizadaDto();
                    // Column order here differs from the other reads: CURP first, then name, key,
                    // sNombreAseg and photo at index 4.
                    sql.sCURP = DBNullToNotNull.GetString(reader, counter++);
                    sql.sNombre = DBNullToNotNull.GetString(reader, counter++);
                    sql.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, counter++);
                    sql.sNombreAseg = DBNullToNotNull.GetString(reader, counter++);
                    sql.btFoto = DBNullToNotNull.GetByte(reader, counter++);
                    counter2++;
                }
                reader.Close();
                // Example: no match leaves counter2 at 0, so null is returned. A CURP found twice
                // gives 2, which also returns null.
                if (counter2 == 1)
                    personasAutorizadasDto = sql;
                else
                {
                    personasAutorizadasDto = null;
                }

                return personasAutorizadasDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA : " + commandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

       /// <summary>
       /// Sends a CURP and returns the first scalar value of the procedure as a long. The method
       /// name suggests a count of existing matches, which a caller can compare with 0 before
       /// inserting.
       /// </summary>
       public long COUNT_EXISTS_PERSONA_AUTORIZADA(PersonaAutorizadaDto dto)
       {

           String commandText = "";
           try
           {
               SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_COUNT_EXISTS_PERSONA_AUTORIZADA);
               command.CommandType = System.Data.CommandType.StoredProcedure;

               command.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURP", System.Data.SqlDbType.VarChar, dto.sCURP));
               
               commandText = "usp_ReadPersonaAutorizadaCurp"
                                    + " @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP);

               long res = 0;
               // If the procedure returns no row, Convert.ToInt64 of a null result gives 0, so "no
               // rows" and "count is zero" look the same to the caller.
               res = Convert.ToInt64(command.ExecuteScalar());
               return res;
           }
           catch (SqlException ex)
           {
               CommonLogger.EscribeLog("PersonaAutorizadaDao - COUNT_EXISTS_PERSONA_AUTORIZADA : " + commandText + " | Error: " + ex.Message);
               throw ex;
           }
       }



       /// <summary>
       /// Reads the rows the synchronization procedure returns, each with the full field set and
       /// the photo. This is the only method that closes its reader in a finally block, so the
       /// reader is released on both success and failure.
       /// </summary>
       public List<PersonaAutorizadaDto> SEARCH_PERSONA_AUTORIZADA_SYNC()
       {
           String commandText = "";
           // The command is created outside the try, so a failure while creating it is not logged
           // by the catch below.
           SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_SEARCH_PERSONA_AUTORIZADA_SYNC);
           command.CommandType = System.Data.CommandType.StoredProcedure;
           commandText = SP_SEARCH_PERSONA_AUTORIZADA_SYNC;
           int counter = 0;
           // Declared before the try so the finally block can check and close it.
           SqlDataReader reader = null;
           try
           {
               reader = command.ExecuteReader();
               List<PersonaAutorizadaDto> list = new List<PersonaAutorizadaDto>();
               while (reader.Read())
               {
                   PersonaAutorizadaDto dto;
                   int i = 0;
                   dto = new PersonaAutorizadaDto();
                   // Column order for this procedure: CURP, paternal surname, maternal surname,
                   // key, name, then address, phones, extension and the two small-integer codes at
                   // positions 13 and 14.
                   dto.sCURP = DBNullToNotNull.GetString(reader, i++);
                   dto.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                   dto.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                   dto.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, i++);
                   dto.sNombre = DBNullToNotNull.GetString(reader, i++);
                   dto.sCalle = DBNullToNotNull.GetString(reader, i++);
                   dto.sNumeroExterior = DBNullToNotNull.GetString(reader, i++);
                   dto.sNumeroInterior = DBNullToNotNull.GetString(reader, i++);
                   dto.sColonia = DBNullToNotNull.GetString(reader, i++);
                   dto.sCodigoPostal = DBNullToNotNull.GetString(reader, i++);
                   dto.sTelefonoCasa = DBNullToNotNull.GetString(reader, i++);
                   dto.sTelefonoTrabajo = DBNullToNotNull.GetString(reader, i++);
                   dto.sExtension = DBNullToNotNull.GetString(reader, i++);
                   dto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(reader, i++);
                   dto.siCveMunicipio = DBNullToNotNull.GetSmallInt(reader, i++);
                   // The photo is read by column name, not by position. A NULL value arrives as
                   // DBNull, whose ToString is empty, so the photo becomes null. A byte array's
                   // ToString is its type name, which is not empty, so the value is cast to
                   // byte[].
                   dto.btFoto = String.IsNullOrEmpty(reader["Foto"].ToString()) ? null : (byte[]) reader["Foto"];
                   list.Add(dto);
                   counter++;
               }

               return list;
           }
           catch (SqlException ex)
           {
               CommonLogger.EscribeLog("PersonaAutorizadaDao - SEARCH_PERSONA_AUTORIZADA_SYNC : " + commandText + " | Error: " + ex.Message);
               throw ex;
           }
           finally
           {
               // Closes the reader on both the success and failure paths. The IsClosed check
               // covers a reader that is already closed.
               if (reader != null && !reader.IsClosed)
               {
                   reader.Close();
               }
           }
       }

       /// <summary>
       /// Passes one key to the synchronization update procedure. Its parameter name has no c
       /// prefix, unlike the other methods, and must match the procedure exactly.
       /// </summary>
       public Boolean UPDATE_PERSONA_AUTORIZADA_SYNC(PersonaAutorizadaDto dto)
       {
           String commandText = "";
           try
           {
               SqlCommand command = GetNewCommand(PersonaAutorizadaDao.SP_UPDATE_PERSONA_AUTORIZADA_SYNC);
               command.CommandType = System.Data.CommandType.StoredProcedure;
               command.Parameters.Add(AbstractDao.NewInputParameter("@p_CvePersonaAutorizada", System.Data.SqlDbType.VarChar, dto.sCvePersonaAutorizada));               
               commandText = "usp_UpdateSyncPersonasAutorizadas"
                                  + " @p_CvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);
               
               Boolean res = false;
               // Returns true for any completed call, whatever row count the procedure reports.
               int filasRetornadas = command.ExecuteNonQuery();
               {
                   res = true;
               }
               return res;
           }
           catch (SqlException ex)
           {
               CommonLogger.EscribeLog("PersonaAutorizadaDao - UPDATE_PERSONA_AUTORIZADA_SYNC : " + commandText + " | Error: " + ex.Message);
               // Unlike the other methods, this wraps the logged text in a new plain Exception
               // instead of rethrowing the SqlException. Callers therefore receive Exception, not
               // SqlException, with the SQL message carried only as text.
               throw new Exception("PersonaAutorizadaDao - UPDATE_PERSONA_AUTORIZADA_SYNC : " + commandText + " | Error: " + ex.Message);
           }
       }

       
    }
}
