/*
 * Inserts a new profile under a freshly generated id from OIDFactoryDao. The id is written into
 * the caller's PerfilDto before the insert, so the caller's object carries it afterwards. The id
 * is also kept in sOID for GetResultOID. The DAO's insert result is returned directly.
 */
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunInsertaPerfilCmd : AbstractCmd
    {
        PerfilDto dtoPerfil;
        string sOID = "";

        public AccesoComunInsertaPerfilCmd(PerfilDto dto)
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
            PerfilDao perfilDao;
            OIDFactoryDao oidFactoryDao = new OIDFactoryDao(sqlConnection, sqlTransaction);
            perfilDao = new PerfilDao(sqlConnection, sqlTransaction);


            // sOID is assigned before the insert. GetResultOID therefore returns the generated id
            // even when INSERT_PERFIL reports false.
            sOID = oidFactoryDao.CREATE_OIDFactory();
            dtoPerfil.sOIDPerfil = sOID;
            b = perfilDao.INSERT_PERFIL(dtoPerfil);
            return b;
        }


        public string GetResultOID()
        {
            return sOID;
        }
    }
}
