/*
 * Writes the given hydration presentation DTO through UPDATE_HIDRATACION inside a transactional
 * command. The DAO's boolean is returned as the command's success.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaActualizarHidratacionCmd : AbstractCmd
    {
        Pca_PresentacionHidratacionDto Pca_PresentacionHidratacion;

        public PlacaActualizarHidratacionCmd(Pca_PresentacionHidratacionDto dto)
        {
            Pca_PresentacionHidratacion = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaActualizarHidratacionCmd";
        }

        protected override string GetArgumentString()
        {
            // Relies on the DTO's own ToString override for the argument text.
            return Pca_PresentacionHidratacion.ToString();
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
            bool blnRetorno = false;
            Pca_PresentacionHidratacionDao pca_PresentacionDao = new Pca_PresentacionHidratacionDao(sqlConnection, sqlTransaction);
            // No further check is made; a false from the DAO is the command's only failure signal
            // apart from exceptions.
            blnRetorno = pca_PresentacionDao.UPDATE_HIDRATACION(Pca_PresentacionHidratacion);
            return blnRetorno;
        }
    }
}
