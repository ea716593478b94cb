/*
 * Removes one child from the special-formula and breast-milk list in a transactional command,
 * handing the constructor's DTO to Pca_NinoTipoLacteoDao.DELETE_NINO_FORMULA_LECHE_MATERNA.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaEliminarNinoFormulaLecheMaternaCmd : AbstractCmd
    {
        private Pca_NinoTipoLacteoDto Pca_NinoTipoLacteoDto;

        public PlacaEliminarNinoFormulaLecheMaternaCmd(Pca_NinoTipoLacteoDto dto)
        {
            this.Pca_NinoTipoLacteoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaEliminarNinoFormulaLecheMaternaCmd";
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

        /// <summary>
        /// The delete's boolean is returned unchanged. No message is added when it reports false.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            Pca_NinoTipoLacteoDao pca_NinoTipoLacteoDao = new Pca_NinoTipoLacteoDao(sqlConnection, sqlTransaction);

            bResultado = pca_NinoTipoLacteoDao.DELETE_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto);

            return bResultado;
        }
    }
}
