/*
 * Saves an authorized person. When the incoming dto carries a key, it updates that record;
 * otherwise it inserts a new one under a generated key. A duplicate check through
 * ExistePersonaAutorizada guards both inserts and CURP changes. A CURP change is also carried over
 * to the fingerprint record through ActualizarDigitalHuella. Every DAO is built on the same
 * sqlConnection and sqlTransaction, so all reads and writes of one run share them. The write
 * helpers add a validation error when their DAO call returns false.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dto;
using BELDETOR.Dto.HuellaDigital;

namespace BELDETOR.Command.Expediente
{
    public class ExpActInsPersonaAutorizadaCmd : AbstractCmd
    {
        private PersonaAutorizadaDto personaAutorizadaDto;
        /// <summary>
        /// Holds the stored record read back by key during an update; its sCURP is compared with
        /// the incoming one.
        /// </summary>
        private PersonaAutorizadaDto personaAutorizadaResultDto;
        
        /// <summary>
        /// Carries the new CURP (sCURP) and the stored CURP (sCURPDigitalH) to
        /// UPDATE_HUELLA_DIGITAL_CURP; it is filled only on the update path.
        /// </summary>
        private HDDigitalHuellaExtendedDto DigitalHuellaDto = new HDDigitalHuellaExtendedDto();

        /// <summary>
        /// Contructor de la transaccion
        /// </summary>
        /// <param name="dto"></param>
        public ExpActInsPersonaAutorizadaCmd(PersonaAutorizadaDto dto)
        {
            personaAutorizadaDto = dto;

            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "ExpActInsPersonaAutorizadaCmd";
        }

        protected override string GetArgumentString()
        {
            return personaAutorizadaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool resultado = false;
            PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);

            //Si se esta actualizando (existe la clave de la personaAutorizada
            if (!string.IsNullOrEmpty(personaAutorizadaDto.sCvePersonaAutorizada) )
            {
                // The record is read first so the stored CURP can be compared with the incoming
                // one. A null or empty key never reaches this line; it goes to the insert branch
                // instead.
                personaAutorizadaResultDto = personaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(personaAutorizadaDto);

                DigitalHuellaDto.sCURP = personaAutorizadaDto.sCURP;
                DigitalHuellaDto.sCURPDigitalH = personaAutorizadaResultDto.sCURP;

                //Si se esta modificando el curp
                if (personaAutorizadaDto.sCURP != personaAutorizadaResultDto.sCURP)
                {
                    // The duplicate check runs only when the CURP changes, so resaving a record
                    // with its own CURP never counts it as a duplicate. The fingerprint update
                    // runs only after the person update succeeds; if the person update fails,
                    // resultado stays false.
                    if (ExistePersonaAutorizada())
                    {
                        AddValidationError("El curp ya se encuentra registrado.");
                        return false;
                    }//Verificar si existe registro nuevo con el curp a modificar
                    else if(ActualizarPersonaAutotizada())
                        resultado = ActualizarDigitalHuella();
                }
                else
                {
                    // Same CURP: only the person record is written, and the fingerprint record is
                    // left untouched.
                    resultado = ActualizarPersonaAutotizada();
                }

            }
            else
            {
                // An insert is refused when the count finds any record for the incoming data; the
                // command then returns false with a validation error.
                if (ExistePersonaAutorizada())
                {
                    AddValidationError("El curp ya se encuentra registrado.");
                    return false;
                }

                resultado = InsertarPersonaAutotizada();
            }

            return resultado;
        }

        /// <summary>
        /// Metodo que verifica si se existe la persona autorizada.
        /// </summary>
        /// <returns></returns>
        private bool ExistePersonaAutorizada()
        {
            bool resultado = false;
            PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);

            // Any count above zero means a match; a count of zero or below gives false.
            if(personaAutorizadaDao.COUNT_EXISTS_PERSONA_AUTORIZADA(personaAutorizadaDto) > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }

        /// <summary>
        /// Método que actualiza los datos de la persona autorizada.
        /// </summary>
        /// <returns></returns>
        private bool ActualizarPersonaAutotizada()
        {
            bool resultado = false;
            PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);

            // A false from the DAO becomes a validation error, so the caller can read why the
            // command failed.
            if (personaAutorizadaDao.UPDATE_PERSONA_AUTORIZADA(personaAutorizadaDto))
            {
                resultado = true;
            }
            else
            {
                AddValidationError("Ocurrió un error al intertar modificar el registro.");
                resultado = false;
            }

            return resultado;
        }

        private bool ActualizarDigitalHuella()
        {
            bool resultado = false;

            HuellaDigitalDao objhDao = new HuellaDigitalDao(sqlConnection, sqlTransaction);

            // Sends both the stored and the new CURP that PerformOperation placed in
            // DigitalHuellaDto.
            if (objhDao.UPDATE_HUELLA_DIGITAL_CURP(DigitalHuellaDto) )
            {
                resultado = true;
            }
            else
            {
                AddValidationError("Ocurrió un error al intertar modificar el registro.");
                resultado = false;
            }

            return resultado;
        }

        /// <summary>
        /// Metodo que inserta un registro de personaAutorizada
        /// </summary>
        /// <returns></returns>
        private bool InsertarPersonaAutotizada()
        {
            bool resultado = false;
            PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);

            // The new key is the DAO's returned value plus one, written into the dto as text. For
            // example, a return of 41 gives the key "42".
            personaAutorizadaDto.sCvePersonaAutorizada = ((personaAutorizadaDao.CREATE_OIDCLAVE_PERSONA_AUTORIZADA()) + 1).ToString();

            if (personaAutorizadaDao.INSERT_PERSONA_AUTORIZADA(personaAutorizadaDto))
            {
                resultado = true;
            }
            else
            {
                AddValidationError("Ocurrió un error al intertar guardar el registro.");
                resultado = false;
            }


            return resultado;
        }
    }
}
