/*
 * Transactional, encrypted command that adds a medical opinion from the given DTO. It first counts
 * matching entries with EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO and inserts only when that count is
 * zero. Otherwise it adds a validation error saying an opinion already exists for that day, and it
 * returns false.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.PesoTalla;
using BELDETOR.Dto;
using BELDETOR.Dto.PesoTalla;

namespace BELDETOR.Command.Expediente.PesoTalla {
    public class ExpPesoTallaAgregaDictamenMedicoCmd : AbstractCmd
    {
        private DictamenMedicoDto dtoDictamenMedico;

        public ExpPesoTallaAgregaDictamenMedicoCmd(DictamenMedicoDto dto) {
            dtoDictamenMedico = dto;
            bIsEncrypted = true;
        }

        protected override string GetName() {
            return "ExpPesoTallaAgregaDictamenMedicoCmd";
        }

        protected override string GetArgumentString() {
            return dtoDictamenMedico.ToString();
        }

        protected override bool IsTransactional() {
            return true;
        }

        protected override bool IsValidInput() {
            return true;
        }

        protected override bool PerformOperation() {
            bool resultado = false;
            long filasAfectadas = 0;

            DictamenMedicoDao dictamenMedicoDao = new DictamenMedicoDao(sqlConnection, sqlTransaction);

            filasAfectadas = dictamenMedicoDao.EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO(dtoDictamenMedico);

            // The check and the insert share the same connection and transaction fields. Any
            // nonzero count, such as 1, skips the insert, adds the message and leaves resultado
            // false. When the count is zero, the insert's boolean becomes the result.
            if (filasAfectadas == 0)
            {
                resultado = dictamenMedicoDao.INSERT_DICTAMEN_MEDICO(dtoDictamenMedico);
            }
            else
            {
                AddValidationError("Ya existe un dictamen médico del menor en este día.");
            }

            return resultado;
        }
    }
}
