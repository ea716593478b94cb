/*
 * Runs the calculation query SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG for the given DTO without
 * storing anything, and keeps the computed rows for GetResultCalcularFormulaModProtSeg.
 * PlacaBuscarFormulaModProtSegCmd calls the same query but also inserts its rows. Success here
 * means at least one row was computed.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaBuscarCalcularFormulaModProtSegCmd : AbstractCmd
    {
        Pca_PresentacionFormulaDto Pca_PresentacionFormula;
        /// <summary>
        /// Holds the extended rows; null until PerformOperation runs.
        /// </summary>
        List<Pca_PresentacionFormulaExtendedDto> listPcaPresentacionFormula;

        public PlacaBuscarCalcularFormulaModProtSegCmd(Pca_PresentacionFormulaDto dto)
        {
            Pca_PresentacionFormula = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaBuscarCalcularFormulaModProtSegCmd";
        }

        protected override string GetArgumentString()
        {
            return Pca_PresentacionFormula.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool blnRetorno = false;
            Pca_PresentacionFormulaDao pca_PresentacionFormulaDao = new Pca_PresentacionFormulaDao(sqlConnection, sqlTransaction);
            listPcaPresentacionFormula = pca_PresentacionFormulaDao.SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormula);
            // With no rows the command returns false, while the empty list is still kept for the
            // getter.
            if (listPcaPresentacionFormula.Count > 0)
                blnRetorno = true;
            else
                blnRetorno = false;
            return blnRetorno;
        }

        public List<Pca_PresentacionFormulaExtendedDto> GetResultCalcularFormulaModProtSeg() => listPcaPresentacionFormula;
    }
}
