/*
 * Adds a medical opinion for a child, allowing only one per day. It counts existing records for
 * that child and day, inserts only when the count is zero, and returns the insert's boolean.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;

namespace BELDETOR.Command.Expediente.PesoTalla
{
    /// <summary>
    /// ExpPesoTallaAgregaDictamenMedicoCmd
    /// </summary>
    public class ExpPesoTallaAgregaDictamenMedicoCmd : AbstractCmd
    {
         private DictamenMedicoDto dtoDictamenMedico;

        /// <inheritdoc />
        public ExpPesoTallaAgregaDictamenMedicoCmd(DictamenMedicoDto dto)
        {
            dtoDictamenMedico = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpPesoTallaAgregaDictamenMedicoCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return dtoDictamenMedico.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return true;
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
            // Any non-zero count, positive or negative, blocks the insert.
            long iRegistros = 0;

            DictamenMedicoDao dictamenMedicoDao
                = new DictamenMedicoDao(sqlConnection, sqlTransaction);

            iRegistros = dictamenMedicoDao.EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO(this.dtoDictamenMedico);

            if (iRegistros == 0)
            {
                // Returns the insert's own boolean, so a failed insert gives false with no
                // message.
                bRetorno = dictamenMedicoDao.INSERT_DICTAMEN_MEDICO(this.dtoDictamenMedico);
            }
            else
            {
                // A duplicate day returns false with this message and writes nothing.
                AddValidationError("Ya existe un dictamen médico del menor en este día.");
            }
            
            return bRetorno;
        }
    }
}
