/*
 * Inserts a privilege under a new id from OIDFactoryDao, running as a transactional command. The
 * id is written into the DTO's sOIDPerfil field before INSERT_PRIVILEGIO receives the DTO. The
 * same id is kept for GetResultOID. No existence check is made before the insert.
 */
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunInsertaPrivilegioCmd : AbstractCmd
    {
        PrivilegioDto dtoPrivilegio;
        string sOID = "";

        public AccesoComunInsertaPrivilegioCmd(PrivilegioDto dto)
        {
            dtoPrivilegio = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunInsertaPrivilegioCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoPrivilegio.ToString();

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
            PrivilegioDao privilegioDao = new PrivilegioDao(sqlConnection, sqlTransaction);
            OIDFactoryDao oidFactoryDao = new OIDFactoryDao(sqlConnection, sqlTransaction);

            // The id is drawn and stored before the insert, so GetResultOID returns it even when
            // INSERT_PRIVILEGIO reports false.
            sOID = oidFactoryDao.CREATE_OIDFactory();
            // The generated id goes into sOIDPerfil of the privilege DTO, overwriting whatever the
            // caller placed there.
            dtoPrivilegio.sOIDPerfil = sOID;
            b = privilegioDao.INSERT_PRIVILEGIO(dtoPrivilegio);
            return b;
        }

        public string GetResultOID()
        {
            return sOID;
        }
    }
}
