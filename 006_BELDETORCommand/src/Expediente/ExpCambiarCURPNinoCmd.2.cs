/*
 * Changes a child's CURP by passing the caller's NinoExtendedDto to NinoDao.UPDATE_CURP_NINO
 * inside a transactional command. The DAO's boolean answer becomes the command's result, and the
 * command exposes no other output.
 */
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Kardex;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Expediente
{
    public class ExpCambiarCURPNinoCmd : AbstractCmd
    {
        private NinoExtendedDto ninoDto;

        public ExpCambiarCURPNinoCmd(NinoExtendedDto dto)
        {
            ninoDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "ExpCambiarCURPNinoCmd";
        }
        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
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
            bool resultado = false;

            NinoDao dao = new NinoDao(sqlConnection,sqlTransaction);
            // The DAO's true or false is passed straight back. No validation message is added when
            // the update reports false.
            resultado = dao.UPDATE_CURP_NINO(ninoDto);
            
            return resultado;
        }   
    }
}
