/*
 * Deletes a person together with the person's identity records, as a transactional command.
 * PerformOperation first checks through COUNT_OID_PERSONA that the person exists. When the count
 * is zero, nothing is deleted and false is returned. Otherwise the identity rows are removed
 * before the person row.
 */
using System.Data.SqlClient;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunEliminarPersonaCmd : AbstractCmd
    {
        PersonaDto dtoPersona;

        public AccesoComunEliminarPersonaCmd(PersonaDto dto)
        {
            dtoPersona = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunEliminarPersonaCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoPersona.ToString();
        }


        protected override bool IsTransactional()
        {
            // True because this command deletes rows from two tables through the DAOs.
            return true;

        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool resultado = false;
            // This DTO carries only the person id, which serves as the key for removing every
            // identity of that person.
            IdentidadDto dtoIdentidad = new IdentidadDto();
            PersonaDao personaDao = new PersonaDao(sqlConnection, sqlTransaction);
            IdentidadDao identidadDao = new IdentidadDao(sqlConnection, sqlTransaction);

            if (personaDao.COUNT_OID_PERSONA(dtoPersona) > 0)
            {
                dtoIdentidad.sOIDPersona = dtoPersona.sOIDPersona;

                // The identity rows keyed by sOIDPersona are cleared first, and only then is the
                // person row deleted.
                identidadDao.DELETE_ALL_IDENTIDAD(dtoIdentidad);
                personaDao.DELETE_PERSONA(dtoPersona);
                // Success means the existence check passed and both delete calls were issued.
                // Their return values are not inspected here.
                resultado = true;
            }

            return resultado;
        }
    }
}
