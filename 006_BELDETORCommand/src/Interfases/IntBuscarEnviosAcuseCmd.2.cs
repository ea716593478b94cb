/*
 * Fetches the send log kept by BitacoraEnviosDao. PerformOperation calls SEARCH_ENVIOS with no
 * filter over the inherited connection and stores the list, and GetResult returns it. The command
 * takes no arguments, requests no transaction, and PerformOperation always reports success.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dao.WebServices;
using BELDETOR.Dao.Interfases;

using BELDETOR.Dto.Administracion;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Interfases
{
    public class IntBuscarEnviosAcuseCmd : AbstractCmd
    {
        /// <summary>
        /// Not initialised, so GetResult returns null until PerformOperation has stored the DAO's
        /// list.
        /// </summary>
        private List<BitacoraEnviosDto> listEnviosDto;

        public IntBuscarEnviosAcuseCmd() { }

        protected override string GetName()
        {
            return "IntBuscarEnviosAcuseCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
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
            bool bRespuesta = true;
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            listEnviosDto = bitacoraEnviosDao.SEARCH_ENVIOS();

            return bRespuesta;
        }

        public List<BitacoraEnviosDto> GetResult() 
        {
            return listEnviosDto;
        }
    }
}
