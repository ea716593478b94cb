/*
 * Loads the medical opinion for a child on a given date from DictamenMedicoDao and reports whether
 * one was found. The result is kept for GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;

namespace BELDETOR.Command.Expediente.PesoTalla
{
    /// <summary>
    /// ExpPesoTallaCargaDicMedMenorFecDicCmd
    /// </summary>
    public class ExpPesoTallaCargaDicMedMenorFecDicCmd : AbstractCmd
    {
        private DictamenMedicoDto dtoDictamenMedico;
        /// <summary>
        /// Starts as an empty DTO, so GetResult returns that object if PerformOperation never ran.
        /// After a search with no match it returns null.
        /// </summary>
        private DictamenMedicoDto resultDictamenMedico = new DictamenMedicoDto();

        /// <inheritdoc />
        public ExpPesoTallaCargaDicMedMenorFecDicCmd(DictamenMedicoDto dto)
        {
            dtoDictamenMedico = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpPesoTallaCargaDicMedMenorFecDicCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return dtoDictamenMedico.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <inheritdoc />
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <inheritdoc />
        protected override bool PerformOperation()
        {
            bool bRetorno = false;

            DictamenMedicoDao dictamenMedicoDao
                = new DictamenMedicoDao(sqlConnection, sqlTransaction);

            // The caller's DTO is passed as given and carries both the child and the date the
            // lookup uses.
            resultDictamenMedico = dictamenMedicoDao.GET_DIC_MEDICO_MENOR_FECHA(this.dtoDictamenMedico);

            // A missing record gives false with no validation message.
            if (resultDictamenMedico != null)
            {
                bRetorno = true;
            }
            return bRetorno;
        }

        /// <summary>
        /// GetResult
        /// </summary>
        /// <returns>Obtiene el resultado </returns>
        public DictamenMedicoDto GetResult()
        {
            return resultDictamenMedico;
        }
    }
}
