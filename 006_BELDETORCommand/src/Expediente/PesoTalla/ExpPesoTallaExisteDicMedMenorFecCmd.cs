/*
 * Asks DictamenMedicoDao how many medical-opinion records match the
 * EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO query for the given dictamen DTO. The count is stored for
 * GetResult, inside the command's transaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command.Expediente.PesoTalla
{
    public class ExpPesoTallaExisteDicMedMenorFecCmd : AbstractCmd
    {
        /// <summary>
        /// Stays 0 until PerformOperation runs, so 0 also means not yet run.
        /// </summary>
        private long resultExiste = 0;
        private DictamenMedicoDto dtoDictamenMedico;

        public ExpPesoTallaExisteDicMedMenorFecCmd(DictamenMedicoDto dto)
        {
            dtoDictamenMedico = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpPesoTallaExisteDicMedMenorFecCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoDictamenMedico.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns true once the count has been stored. The DTO is passed to the DAO as given,
        /// because IsValidInput accepts any input.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool flag = false;            
            long iExiste = 0;
            DictamenMedicoDao dictamenMedicoDao = new DictamenMedicoDao(this.sqlConnection, this.sqlTransaction);

            iExiste = dictamenMedicoDao.EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO(dtoDictamenMedico);
            resultExiste = iExiste;
            flag = true; 
            
            return flag;
        }

        /// <summary>
        /// Raw count from the DAO. Callers decide whether above zero means a matching record
        /// exists.
        /// </summary>
        public long GetResult()
        {
            return this.resultExiste;
        }
    }
}
