/*
 * Inserts the given PerfilDto through PerfilDao.INSERT_PERFIL inside a transactional command. No
 * id is generated and no duplicate check is made here. The DTO goes to the DAO exactly as the
 * caller built it, and the insert's result is returned.
 */
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunInsertaPrivilegio : AbstractCmd
    {
        PerfilDto dtoPerfil;

        public AccesoComunInsertaPrivilegio(PerfilDto dto)
        {
            dtoPerfil = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunInsertaPrivilegio";
        }

        protected override string GetArgumentString()
        {
            return dtoPerfil.ToString();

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
            PerfilDao perfilDao = new PerfilDao(sqlConnection, sqlTransaction);

            // The command's outcome is exactly the boolean returned by INSERT_PERFIL.
            b = perfilDao.INSERT_PERFIL(dtoPerfil);
            return b;
        }
    }
}
