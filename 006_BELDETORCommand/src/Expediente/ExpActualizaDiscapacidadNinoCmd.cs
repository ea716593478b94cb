/*
 * Updates a child's disability data in one step. PerformOperation hands the dto from the
 * constructor to DiscapacidadNinoDao.UPDATE_DISCAPACIDAD_NINO on the command's sqlConnection and
 * sqlTransaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Expediente
{
    public class ExpActualizaDiscapacidadNinoCmd : AbstractCmd
    {
        private DiscapacidadesNinoDto discapacidadesninoDto = new DiscapacidadesNinoDto();
        
        /// <summary>
        /// Contructor de la transaccion
        /// </summary>
        /// <param name="dtoDiscapacidadesNino"></param>
        public ExpActualizaDiscapacidadNinoCmd(DiscapacidadesNinoDto dtoDiscapacidadesNino)
        {
            discapacidadesninoDto = dtoDiscapacidadesNino;
            
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "ExpActualizaDiscapacidadNinoCmd";
        }

        protected override string GetArgumentString()
        {
            return discapacidadesninoDto.ToString();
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

            DiscapacidadNinoDao objDao = new DiscapacidadNinoDao(sqlConnection, sqlTransaction);

            // The DAO's boolean is passed straight back as the command's result. No validation
            // error is added when it is false, so the caller learns only that the command failed.
            resultado = objDao.UPDATE_DISCAPACIDAD_NINO(discapacidadesninoDto);

            return resultado;
            
        }
    }
}
