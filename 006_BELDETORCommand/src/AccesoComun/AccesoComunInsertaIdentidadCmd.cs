/*
 * Creates a login identity for a person after three checks, made in this order. The password must
 * equal its confirmation. The login must not already be in use (PerfilDao.COUNT_IDENTIDAD_LOGIN).
 * The person must not already have an identity (IdentidadDao.COUNT_PERSONA). Only when all three
 * pass does it draw an id from OIDFactoryDao and call INSERT_IDENTIDAD, whose result becomes the
 * command's outcome. The two uniqueness failures add validation messages, while a password
 * mismatch just returns false.
 */
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunInsertaIdentidadCmd : AbstractCmd
    {
        IdentidadDto dtoIdentidad;
        /// <summary>
        /// Stays "" unless the insert branch is reached. GetResultOID returns this value.
        /// </summary>
        string sOID = "";

        public AccesoComunInsertaIdentidadCmd(IdentidadDto dto)
        {
            dtoIdentidad = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunInsertaIdentidadCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoIdentidad.ToString();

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
            bool b = false;
            PerfilDao perfilDao;
            PersonaDao personaDao;
            IdentidadDao identidadDao;
            OIDFactoryDao oidFactoryDao = new OIDFactoryDao(sqlConnection, sqlTransaction);
            perfilDao = new PerfilDao(sqlConnection, sqlTransaction);
            identidadDao = new IdentidadDao(sqlConnection, sqlTransaction);
            personaDao = new PersonaDao(sqlConnection, sqlTransaction);

            // Plain string equality, so the two values must match exactly, including case.
            if (dtoIdentidad.sPwd == dtoIdentidad.sConfirmPwd)
            {
                // A count of zero means no existing identity uses this login.
                if (perfilDao.COUNT_IDENTIDAD_LOGIN(dtoIdentidad) == 0)
                {
                    if (identidadDao.COUNT_PERSONA(dtoIdentidad) == 0)
                    {
                        // The id is drawn before the insert, so it is consumed and returned by
                        // GetResultOID even if INSERT_IDENTIDAD reports false.
                        sOID = oidFactoryDao.CREATE_OIDFactory();
                        b = identidadDao.INSERT_IDENTIDAD(dtoIdentidad);
                    }
                    else
                    {
                        AddValidationError("Ya existe un usuario para esa persona, entre a la consulta de usuarios para modificar los datos.");
                    }
                }
                else
                {
                    AddValidationError("El login ya está siendo utilizado por otro usuario, introduzca otro login.");
                }
            }
            // False for mismatched passwords, a login in use, a person who already has an
            // identity, or a failed insert.
            return b;
        }
        public string GetResultOID()
        {
            return sOID;
        }
    }
}
