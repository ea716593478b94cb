/*
 * Updates a child's dairy type record through UPDATE_NINO_FORMULA_LECHE_MATERNA inside a
 * transactional command. The DAO's boolean is returned as the command's success.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaActualizarNinoFormulaLecheMaternaCmd : AbstractCmd
    {
        Pca_NinoTipoLacteoDto Pca_NinoTipoLacteoDto;

        public PlacaActualizarNinoFormulaLecheMaternaCmd(Pca_NinoTipoLacteoDto dto)
        {
            Pca_NinoTipoLacteoDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaActualizarNinoFormulaLecheMaternaCmd";
        }

        protected override string GetArgumentString()
        {
            // The argument text is whatever the DTO's ToString produces.
            return Pca_NinoTipoLacteoDto.ToString();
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
            Pca_NinoTipoLacteoDao pca_NinoTipoLacteDao = new Pca_NinoTipoLacteoDao(sqlConnection, sqlTransaction);
            // The DAO result is returned unchanged, so the command fails exactly when the update
            // reports false.
            blnRetorno = pca_NinoTipoLacteDao.UPDATE_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto);
            return blnRetorno;
        }
    }
}
