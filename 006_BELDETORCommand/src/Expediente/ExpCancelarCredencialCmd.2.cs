/*
 * Updates a credential record by passing the caller's CredencialDto to
 * CredencialDao.UPDATE_CREDENCIAL inside a transactional command. The constructor sets
 * bIsEncrypted, and the DTO's ToString supplies the argument text for the log.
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
    public class ExpCancelarCredencialCmd : AbstractCmd
    {
        /// <summary>
        /// The credential to update. It is kept unchanged from construction until PerformOperation
        /// hands it to the DAO.
        /// </summary>
        private CredencialDto credencialDto;

        public ExpCancelarCredencialCmd(CredencialDto dto)
		{
            credencialDto = dto;
            bIsEncrypted = true;
		}
		protected override string GetName()
		{
			return "ExpCancelarCredencialCmd";
		}
		/// Obtenemos los parámetros del command en cadena para escribir en la bitacora
		protected override string GetArgumentString()
		{
			return credencialDto.ToString();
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
            bool resultado = true;
            CredencialDao dao = new CredencialDao(sqlConnection, sqlTransaction);           
            dao.UPDATE_CREDENCIAL(credencialDto);


            return resultado;
        }
    }
}
