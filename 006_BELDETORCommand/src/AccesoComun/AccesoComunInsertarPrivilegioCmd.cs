/*
 * Inserts a privilege only when PrivilegioDao.COUNT_PRIVILEGIO finds none matching the given DTO.
 * When one exists, it adds a validation error and returns false. A new id is generated for the
 * insert branch and exposed through GetResultOID.
 */
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunInsertarPrivilegioCmd : AbstractCmd
    {
        PrivilegioDto dtoPrivilegio;
        string sOID = "";
               
        public AccesoComunInsertarPrivilegioCmd(PrivilegioDto dto)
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
            PrivilegioDao privilegioDao;
            OIDFactoryDao oidFactoryDao=new OIDFactoryDao(sqlConnection, sqlTransaction);
            privilegioDao=new PrivilegioDao(sqlConnection, sqlTransaction);

            // A count of zero means no matching privilege exists yet. Any positive count takes the
            // rejection branch.
            if (privilegioDao.COUNT_PRIVILEGIO(dtoPrivilegio) == 0)
            {
                // The generated id is stored only in sOID. dtoPrivilegio is passed to
                // INSERT_PRIVILEGIO unchanged.
                sOID = oidFactoryDao.CREATE_OIDFactory();
                b=privilegioDao.INSERT_PRIVILEGIO(dtoPrivilegio);
            }
            else
            {
                AddValidationError("Ya existe el privilegio.");
                b = false;
            }
            // False when the privilege already exists or INSERT_PRIVILEGIO reports false.
            return b;
        }

        /// <summary>
        /// Returns "" when the existence check rejected the request.
        /// </summary>
        public string GetResultOID()
        {
            return sOID;
        }
    }
}
