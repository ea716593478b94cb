/*
 * Retrieves the latest send folio for the BitacoraEnviosDto given to the constructor.
 * PerformOperation passes that DTO to BitacoraEnviosDao.GET_FOLIO_ENVIO and keeps the
 * BitacoraEnvioExtendedDto it returns, which GetResult then exposes. The same input DTO supplies
 * the argument string through ToString, and no transaction is requested.
 */
using System.Data.SqlClient;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dao.WebServices;

using BELDETOR.Dto.Administracion;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Interfases
{
    public class IntBuscarUltimoFolioEnvioCmd : AbstractCmd
    {
        /// <summary>
        /// Null until PerformOperation runs; afterwards it holds whatever the DAO returned,
        /// including null.
        /// </summary>
        BitacoraEnvioExtendedDto result;
        BitacoraEnviosDto bitacoraEnvioDto;

        public IntBuscarUltimoFolioEnvioCmd(BitacoraEnviosDto dto)
        {
            this.bitacoraEnvioDto = dto;
        }

        protected override string GetName()
        {
            return "IntBuscarUltimoFolioEnvioCmd";
        }

        protected override string GetArgumentString()
        {
            return this.bitacoraEnvioDto.ToString();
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
            result = bitacoraEnviosDao.GET_FOLIO_ENVIO(bitacoraEnvioDto);

            return bRespuesta;
        }

        public BitacoraEnvioExtendedDto GetResult() 
        {
            return result;
        }
    }
}
