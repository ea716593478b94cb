/*
 * Updates a child–responsible-person link. It passes the constructor's NinoResponsableDto to
 * NinoResponsableDao.UPDATE_NINO_RESPONSABLE on the command's sqlConnection and sqlTransaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Expediente
{
    public class ExpActualizarAutorizadoParentescoCmd : AbstractCmd
    {
        private NinoResponsableDto ninoresponsabledto;

        /// <summary>
        /// Contructor de la transaccion
        /// </summary>
        /// <param name="dto"></param>
        public ExpActualizarAutorizadoParentescoCmd(NinoResponsableDto dto)
        {
            ninoresponsabledto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpActualizarAutorizadoParentescoCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoresponsabledto.ToString();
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
            
            NinoResponsableDao objDao = new NinoResponsableDao(sqlConnection, sqlTransaction);

            // The DAO's boolean becomes the command's result. No validation error is added on
            // false, so a caller sees only that the command failed, without a message.
            resultado = objDao.UPDATE_NINO_RESPONSABLE(ninoresponsabledto);

            return resultado;
            
        }
    }
}
