/*
 * Encrypted, read-only command that loads a medical opinion through GET_DIC_MEDICO_MENOR_FECHA,
 * using the DTO given at construction as the lookup. The DAO's return replaces the result field,
 * so GetResult may be null after a run. The command reports true only when a record came back.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.PesoTalla;
using BELDETOR.Dto;
using BELDETOR.Dto.PesoTalla;

namespace BELDETOR.Command.Expediente.PesoTalla
{
    public class ExpPesoTallaCargaDicMedMenorFecDicCmd : AbstractCmd
    {
        private DictamenMedicoDto dtoDictamenMedico;
        /// <summary>
        /// Before the command runs, GetResult returns this empty DTO rather than null.
        /// </summary>
        private DictamenMedicoDto resultDictamenMedico = new DictamenMedicoDto();

        public ExpPesoTallaCargaDicMedMenorFecDicCmd(DictamenMedicoDto dto)
        {
            this.dtoDictamenMedico = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpPesoTallaCargaDicMedMenorFecDicCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoDictamenMedico.ToString();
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
            bool resultado = false;

            DictamenMedicoDao dictamenMedicoDao = new DictamenMedicoDao(sqlConnection, sqlTransaction);

            resultDictamenMedico = dictamenMedicoDao.GET_DIC_MEDICO_MENOR_FECHA(this.dtoDictamenMedico);

            if (resultDictamenMedico != null)
            {
                resultado = true;
            }
            return resultado;
        }

        public DictamenMedicoDto GetResult()
        {
            return this.resultDictamenMedico;
        }
    }
}
