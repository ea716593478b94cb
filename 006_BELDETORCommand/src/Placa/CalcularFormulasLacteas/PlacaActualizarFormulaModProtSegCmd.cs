/*
 * Writes the given presentation formula DTO through UPDATE_FORMULA_MODIFICADA_PROTEINAS inside a
 * transactional command. The DAO's boolean becomes the command's success value.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaActualizarFormulaModProtSegCmd : AbstractCmd
    {
        Pca_PresentacionFormulaDto Pca_PresentacionFormula;

        public PlacaActualizarFormulaModProtSegCmd(Pca_PresentacionFormulaDto dto)
        {
            Pca_PresentacionFormula = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaActualizarFormulaModProtCmd";
        }

        protected override string GetArgumentString()
        {
            // Uses the DTO's own ToString, so what this returns depends on how that type overrides
            // it.
            return Pca_PresentacionFormula.ToString();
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
            Pca_PresentacionFormulaDao pca_PresentacionFormulaDao = new Pca_PresentacionFormulaDao(sqlConnection, sqlTransaction);
            // The DAO's result is passed straight through, so a false from the update makes the
            // command fail even when no exception was thrown.
            blnRetorno = pca_PresentacionFormulaDao.UPDATE_FORMULA_MODIFICADA_PROTEINAS(Pca_PresentacionFormula);
            return blnRetorno;
        }
    }
}
