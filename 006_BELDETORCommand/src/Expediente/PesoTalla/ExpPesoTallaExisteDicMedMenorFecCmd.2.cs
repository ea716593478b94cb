/*
 * Transactional, encrypted command that only reports how many medical opinions match the given
 * DTO, using EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO. This is the same count
 * ExpPesoTallaAgregaDictamenMedicoCmd checks before it inserts. Nothing is written.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.PesoTalla;
using BELDETOR.Dto;
using BELDETOR.Dto.PesoTalla;

namespace BELDETOR.Command.Expediente.PesoTalla {
    public class ExpPesoTallaExisteDicMedMenorFecCmd : AbstractCmd
    {
        private DictamenMedicoDto dtoDictamenMedico;
        private long resultExiste = 0;

        public ExpPesoTallaExisteDicMedMenorFecCmd(DictamenMedicoDto dto) {
            dtoDictamenMedico = dto;
            bIsEncrypted = true;
        }

        protected override string GetName() {
            return "ExpPesoTallaExisteDicMedMenorFecCmd";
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

            filasAfectadas = dictamenMedicoDao.EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO(this.dtoDictamenMedico);
            // The raw count is kept for GetResult, so zero means none were found. The command
            // itself always reports success, and GetResult is 0 before a run.
            resultExiste = filasAfectadas;

            resultado = true;
            return resultado;
        }

        public long GetResult() {
            return this.resultExiste;
        }
    }
}
