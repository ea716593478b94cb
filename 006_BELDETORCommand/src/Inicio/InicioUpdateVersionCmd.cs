/*
 * Writes the given InstalacionServicioWinDto through UPDATE_INSTALACION_SER_WIN as a single
 * transactional command step. PerformOperation returns the DAO call's result, so a false from the
 * update makes the command report failure.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Inicio
{
    public class InicioUpdateVersionCmd : AbstractCmd
    {
        InstalacionServicioWinDto instalacionServicioWinDto = new InstalacionServicioWinDto();

        public InicioUpdateVersionCmd(InstalacionServicioWinDto dto)
        {

            this.instalacionServicioWinDto = dto;
        }
        protected override string GetName()
        {
            return "InicioUpdateVersionCmd";
        }
        protected override string GetArgumentString()
        {
            return instalacionServicioWinDto.ToString();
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
            bool x = false;

            if (UpdateVersion())
            {

                x = true;

            }

            return x;

        }

        private bool UpdateVersion()
        {
            bool x = false;
            InstalacionServicioWinDao dao = new InstalacionServicioWinDao(this.sqlConnection, this.sqlTransaction);
            // The update's boolean is passed straight back up through PerformOperation.
            x = dao.UPDATE_INSTALACION_SER_WIN(this.instalacionServicioWinDto);
            return x;
        }

    }
}
