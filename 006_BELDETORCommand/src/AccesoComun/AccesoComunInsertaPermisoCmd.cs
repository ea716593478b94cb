/*
 * Inserts a permission under a new id generated by OIDFactoryDao, writing that id into the
 * caller's PermisoDto. Unlike the other insert commands here, sOID is recorded only after
 * INSERT_PERMISO succeeds. After a failure, GetResultOID returns "".
 */
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunInsertaPermisoCmd : AbstractCmd
    {
        PermisoDto dtoPermiso;
        string sOID = "";

        public AccesoComunInsertaPermisoCmd(PermisoDto dto)
        {
            dtoPermiso = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunInsertaPermisoCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoPermiso.ToString();

        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool b = false;
            PermisoDao permisoDao;
            OIDFactoryDao oidFactoryDao = new OIDFactoryDao(sqlConnection, sqlTransaction);
            permisoDao = new PermisoDao(sqlConnection, sqlTransaction);

            // The generated id replaces any sOIDPermiso the caller set, before the DTO is passed
            // to the insert.
            dtoPermiso.sOIDPermiso = oidFactoryDao.CREATE_OIDFactory();
            b = permisoDao.INSERT_PERMISO(dtoPermiso);
            // Only a successful insert exposes the id. Otherwise sOID keeps its initial "".
            if (b)
                sOID = dtoPermiso.sOIDPermiso;

            return b;
        }

        public string GetResultOID()
        {
            return sOID;
        }
    }
}
