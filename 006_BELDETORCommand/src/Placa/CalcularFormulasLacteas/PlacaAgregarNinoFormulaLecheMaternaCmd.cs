/*
 * Adds one child to the special-formula and breast-milk list in a transactional command, passing
 * the constructor's DTO straight to Pca_NinoTipoLacteoDao.INSERT_NINO_FORMULA_LECHE_MATERNA. No
 * duplicate check is made here; PlacaCalcularBiberonesRacionNinoCmd performs one in its own
 * validation.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaAgregarNinoFormulaLecheMaternaCmd : AbstractCmd
    {
        private Pca_NinoTipoLacteoDto Pca_NinoTipoLacteoDto;

        public PlacaAgregarNinoFormulaLecheMaternaCmd(Pca_NinoTipoLacteoDto dto)
        {
            this.Pca_NinoTipoLacteoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaAgregarNinoFormulaLecheMaternaCmd";
        }

        protected override string GetArgumentString()
        {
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
            bool bResultado = false;
            Pca_NinoTipoLacteoDao pca_NinoTipoLacteoDao = new Pca_NinoTipoLacteoDao(sqlConnection, sqlTransaction);

            // The insert's boolean becomes the command's result, with no validation message added
            // on failure.
            bResultado = pca_NinoTipoLacteoDao.INSERT_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto);

            return bResultado;
        }
    }
}
