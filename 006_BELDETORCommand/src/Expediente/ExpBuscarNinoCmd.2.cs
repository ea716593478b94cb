/*
 * Looks up one child record through NinoDao.GET_NINO_BY_CURP, using the caller's NinoDto as the
 * query, and keeps whatever the DAO returns so GetResult can hand it back. The command runs
 * outside a transaction, accepts any input and sets bIsEncrypted in its constructor.
 */
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dto;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarNinoCmd : AbstractCmd
    {
        private NinoDto ninoDto;
        private NinoDto resultNinoDto;

        public ExpBuscarNinoCmd(NinoDto dto)
        {
            ninoDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "ExpBuscarNinoCmd";
        }
        /// Obtenemos los parámetros del command en cadena para escribir en la bitacora
        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
        }        
        /// Validamos que el conmmand no sea transaccional        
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
            bool resultado = false;


            NinoDao dao = new NinoDao(sqlConnection,sqlTransaction);
            // The DAO's answer goes into the field read by GetResult, so GetResult returns null
            // until PerformOperation has run.
            resultNinoDto = dao.GET_NINO_BY_CURP(ninoDto);

            return resultado;
        }

        public NinoDto GetResult()
        {
            return resultNinoDto;
        }
    }
}
