/*
 * Returns the stored protein-modified formula rows for the given DTO, recalculating them when none
 * exist or when they were last updated before today, then appends a reserve row and a total row.
 * PerformOperation reads the stored rows. When they are missing or stale, it deletes them and
 * calls CalcularFormulaModProtSeg, which computes, inserts and rereads them. CalcularReservaTotal
 * then sums the rows, loads ingredient portions for one dish through CantidadIngredienteXPlatillo
 * and adds the two summary rows. Every step works on the shared listPcaPresentacionFormula, which
 * GetResultFormulaModProtSeg finally exposes.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using System;
using System.Collections.Generic;
using System.Linq;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaBuscarFormulaModProtSegCmd : AbstractCmd
    {
        Pca_PresentacionFormulaDto Pca_PresentacionFormula;
        List<Pca_PresentacionFormulaExtendedDto> listPcaPresentacionFormula;
        List<Pca_PorcionIngredienteExtendedDto> listPcaPorcionIngrediente;
        /// <summary>
        /// Starts as an empty DTO that serves as the query filter in CantidadIngredienteXPlatillo.
        /// CalcularReservaTotal later overwrites it with the single matching portion, or with null
        /// when none matches.
        /// </summary>
        Pca_PorcionIngredienteExtendedDto Pca_PorcionIngrediente = new Pca_PorcionIngredienteExtendedDto();


        public PlacaBuscarFormulaModProtSegCmd(Pca_PresentacionFormulaDto dto)
        {
            Pca_PresentacionFormula = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaBuscarFormulaModProtSegCmd";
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
            listPcaPresentacionFormula = pca_PresentacionFormulaDao.SEARCH_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormula);
            if (listPcaPresentacionFormula.Count > 0)
            {
                // Both dates are cut to their calendar day through a short-date string round trip.
                // Rows updated earlier today therefore count as current, only a previous day
                // triggers recalculation, and a dActualizacion later than today is left alone.
                var fechaRegistro = Convert.ToDateTime(listPcaPresentacionFormula.First().dActualizacion.ToShortDateString());
                var fechaActual = Convert.ToDateTime(DateTime.Now.ToShortDateString());
                //si las fechas son diferentes 
                if (fechaRegistro < fechaActual)
                {
                    // Stale rows are removed first; CalcularFormulaModProtSeg then inserts the
                    // recalculated rows and rereads them into the list.
                    pca_PresentacionFormulaDao.DELETE_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormula);
                    CalcularFormulaModProtSeg();
                }
            }
            // This check runs after the refresh above, so it also catches a recalculation that
            // left the list empty and runs the calculation once more.
            if (listPcaPresentacionFormula.Count == 0)
            {
                CalcularFormulaModProtSeg();
            }

            // Runs on every path, including an empty list. CantidadIngredienteXPlatillo reads
            // index 1, so fewer than two rows at this point throws ArgumentOutOfRangeException.
            CalcularReservaTotal();

            return blnRetorno;
        }

        /// <summary>
        /// Computes rows with SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG and inserts each one. It then
        /// replaces the list with a fresh SEARCH_FORMULA_MOD_PROT_SEG read, so the list holds the
        /// stored rows rather than the computed ones.
        /// </summary>
        void CalcularFormulaModProtSeg()
        {
            Pca_PresentacionFormulaDao pca_PresentacionFormulaDao = new Pca_PresentacionFormulaDao(sqlConnection, sqlTransaction);
            listPcaPresentacionFormula = pca_PresentacionFormulaDao.SEARCH_CALCULAR_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormula);
            foreach (Pca_PresentacionFormulaDto dto in listPcaPresentacionFormula)
            {
                pca_PresentacionFormulaDao.INSERT_FORMULA_MOD_PROT_SEG(dto);
            }
            listPcaPresentacionFormula = pca_PresentacionFormulaDao.SEARCH_FORMULA_MOD_PROT_SEG(Pca_PresentacionFormula);
        }

        void CalcularReservaTotal()
        {
            Pca_PresentacionFormulaExtendedDto dtoReserva = new Pca_PresentacionFormulaExtendedDto();
            // Both summary DTOs start at zero; dtoTotal collects the sums of every row before the
            // reserve is added to it.
            Pca_PresentacionFormulaExtendedDto dtoTotal = new Pca_PresentacionFormulaExtendedDto();

            foreach (Pca_PresentacionFormulaDto dto in listPcaPresentacionFormula)
            {
                dtoTotal.iNumeroBiberones += dto.iNumeroBiberones;
                dtoTotal.nCantidadAgua += dto.nCantidadAgua;
                dtoTotal.nCantidadFormula += dto.nCantidadFormula;
            }

            // Called before the two summary rows are appended, so index 1 inside it still points
            // at a data row.
            CantidadIngredienteXPlatillo();
            dtoReserva.sDescPlatillo = "Reserva 150 ml";
            dtoTotal.sDescPlatillo = "Total";
            // Reserve bottles are 10 percent of the total, rounded up. For example, 23 bottles
            // gives 2.3, so the reserve is 3 and the total becomes 26.
            dtoReserva.iNumeroBiberones = Convert.ToInt32(Math.Ceiling(dtoTotal.iNumeroBiberones * 0.10));
            dtoTotal.iNumeroBiberones = (dtoTotal.iNumeroBiberones + dtoReserva.iNumeroBiberones);

            // The water amount comes from the portion whose iCveIngrediente is 4. SingleOrDefault
            // throws if more than one row matches and gives null if none does, in which case the
            // reserve water is 0.
            Pca_PorcionIngrediente = listPcaPorcionIngrediente.SingleOrDefault(x => x.iCveIngrediente == 4);
            if (Pca_PorcionIngrediente == null)
                dtoReserva.nCantidadAgua = 0;
            else
                dtoReserva.nCantidadAgua = dtoReserva.iNumeroBiberones * Pca_PorcionIngrediente.dCantidad;
            dtoTotal.nCantidadAgua = dtoTotal.nCantidadAgua + dtoReserva.nCantidadAgua;

            // The formula amount comes from the one portion with any other ingredient key, and two
            // or more such portions make SingleOrDefault throw. With 3 reserve bottles and a
            // dCantidad of 30, the reserve formula is 90, which is also added to the total.
            Pca_PorcionIngrediente = listPcaPorcionIngrediente.SingleOrDefault(x => x.iCveIngrediente != 4);
            if (Pca_PorcionIngrediente == null)
                dtoReserva.nCantidadFormula = 0;
            else
                dtoReserva.nCantidadFormula = dtoReserva.iNumeroBiberones * Pca_PorcionIngrediente.dCantidad;
            dtoTotal.nCantidadFormula = dtoTotal.nCantidadFormula + dtoReserva.nCantidadFormula;

            // These rows are appended last and in this order, so the reserve row is second to last
            // and the total row is last, both in the same list as the data rows.
            listPcaPresentacionFormula.Add(dtoReserva);
            listPcaPresentacionFormula.Add(dtoTotal);
        }

        void CantidadIngredienteXPlatillo()
        {
            // Uses the second row: the 150 ml dish of the type (usp_Pca_ReadCalcularFormulaModProtSeg
            // lists every dish of the type's feeds, served today or not).
            Pca_PorcionIngrediente.iCveCatPlatillo = listPcaPresentacionFormula[1].iCveCatPlatillo;
            Pca_PorcionIngredienteDao pca_PorcionIngredienteDao = new Pca_PorcionIngredienteDao(sqlConnection, sqlTransaction);
            listPcaPorcionIngrediente = pca_PorcionIngredienteDao.SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO(Pca_PorcionIngrediente);
        }

        public List<Pca_PresentacionFormulaExtendedDto> GetResultFormulaModProtSeg() => listPcaPresentacionFormula;
    }
}
