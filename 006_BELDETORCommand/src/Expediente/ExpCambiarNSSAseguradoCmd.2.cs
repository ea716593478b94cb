/*
 * Updates an insured person's NSS by passing the caller's AseguradoDto to
 * AseguradoDao.UPDATE_NSS_ASEGURADO within a transactional command. The DAO's boolean answer is
 * returned as the command's result.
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
    public class ExpCambiarNSSAseguradoCmd : AbstractCmd
    {
        /// <summary>
        /// The instance created here is always replaced by the constructor argument, so the DTO
        /// that is used is the caller's, even when that argument is null.
        /// </summary>
        private AseguradoDto aseguradoDto = new AseguradoDto();

        public ExpCambiarNSSAseguradoCmd(AseguradoDto dto)
        {
            aseguradoDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "ExpCambiarNSSAseguradoCmd";
        }
        protected override string GetArgumentString()
        {
            return aseguradoDto.ToString();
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

            AseguradoDao dao = new AseguradoDao(sqlConnection, sqlTransaction);
            // No validation message is added when the DAO returns false.
            resultado = dao.UPDATE_NSS_ASEGURADO(aseguradoDto);

            return resultado;
        }   
    }
}
