/*
 * Loads a unit's variable data through UnidadDao.GET_VARIABLES_INFO with the encryption key open,
 * replacing the input dto with the DAO's result. A null result adds a validation error, so callers
 * should check the list from Execute before reading GetResult.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Common;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesBuscarUnidadCmd : AbstractCmd
    {
        private UnidadDto dtoUnidad;

        public WebServicesBuscarUnidadCmd(UnidadDto dto)
            : base()
        {
            this.dtoUnidad = dto;
            this.bIsEncrypted = true;
        }


        protected override String GetName()
        {
            return "WebServicesBuscarUnidadCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoUnidad.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean bSuccess = false;
            UnidadDao unidad_dao = new UnidadDao(sqlConnection, sqlTransaction);
            // dtoUnidad is overwritten, so after a null result GetResult returns null rather than
            // the input.
            dtoUnidad = unidad_dao.GET_VARIABLES_INFO(dtoUnidad);
            if (dtoUnidad != null)
                bSuccess = true;
            else
            {
                AddValidationError("Inconcistencia al cargar los datos de la unidad");
                bSuccess = false;
            }


            return bSuccess;
        }//Fin Peform

        public UnidadDto GetResult()
        {
            return dtoUnidad;
        }

    }//Fin del commando


}
