/*
 * Describes how a formula is served for one dish: formula type, dish key, bottle count, water and
 * formula amounts as decimals, and an update time, under its own key. All fields are value types
 * whose defaults are 0, 0.0M or the creation time, so no member is ever null. Values enter through
 * the constructors or setters and leave through the getters or a pipe-delimited ToString.
 */
using System;

namespace BELDETOR.Dto
{
    public class Pca_PresentacionFormulaDto : AbstractDto
    {
        private int icvePresentacionFormula = 0;
        private int itipoFormula = 0;
        private int icveCatPlatillo = 0;
        private int inumeroBiberones = 0;
        /// <summary>
        /// 0.0M keeps one decimal place, so an unset amount prints as '0.0', not '0', in cultures
        /// that use a point separator.
        /// </summary>
        private decimal ncantidadAgua = 0.0M;
        private decimal ncantidadFormula = 0.0M;
        /// <summary>
        /// Holds the creation time on default construction; the full constructor replaces it with
        /// the given value.
        /// </summary>
        private DateTime dactualizacion = DateTime.Now;

        #region Constructores
        public Pca_PresentacionFormulaDto()
        {
        }

        public Pca_PresentacionFormulaDto(
            int icvePresentacionFormula,
            int itipoFormula,
            int icveCatPlatillo,
            int inumeroBiberones,
            decimal ncantidadAgua,
            decimal ncantidadFormula,
            DateTime dactualizacion
            )
        {
            this.icvePresentacionFormula = icvePresentacionFormula;
            this.itipoFormula = itipoFormula;
            this.icveCatPlatillo = icveCatPlatillo;
            this.inumeroBiberones = inumeroBiberones;
            this.ncantidadAgua = ncantidadAgua;
            this.ncantidadFormula = ncantidadFormula;
            this.dactualizacion = dactualizacion;
        }

        /// <summary>
        /// Copies all seven fields. All are value types, so later changes to either instance do not
        /// affect the other.
        /// </summary>
        public Pca_PresentacionFormulaDto(Pca_PresentacionFormulaDto dto)
        {
            this.icvePresentacionFormula = dto.icvePresentacionFormula;
            this.itipoFormula = dto.itipoFormula;
            this.icveCatPlatillo = dto.icveCatPlatillo;
            this.inumeroBiberones = dto.inumeroBiberones;
            this.ncantidadAgua = dto.ncantidadAgua;
            this.ncantidadFormula = dto.ncantidadFormula;
            this.dactualizacion = dto.dactualizacion;
        }
        #endregion

        #region Metodos
        public int iCvePresentacionFormula
        {
            get { return icvePresentacionFormula; }
            set { icvePresentacionFormula = value; }
        }

        public int iTipoFormula
        {
            get { return itipoFormula; }
            set { itipoFormula = value; }
        }

        public int iCveCatPlatillo
        {
            get { return icveCatPlatillo; }
            set { icveCatPlatillo = value; }
        }

        public int iNumeroBiberones
        {
            get { return inumeroBiberones; }
            set { inumeroBiberones = value; }
        }
        public decimal nCantidadAgua
        {
            get { return ncantidadAgua; }
            set { ncantidadAgua = value; }
        }

        public decimal nCantidadFormula
        {
            get { return ncantidadFormula; }
            set { ncantidadFormula = value; }
        }

        public DateTime dActualizacion
        {
            get { return dactualizacion; }
            set { dactualizacion = value; }
        }

        /// <summary>
        /// Seven segments follow the base text, each ending in '|'. The decimals keep their scale
        /// and, like the update time, use the current culture's format.
        /// </summary>
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += (iCvePresentacionFormula.ToString()) + "|";
            salida += iTipoFormula.ToString() + "|";
            // Reads the backing field rather than the property; both give the same value.
            salida += icveCatPlatillo.ToString() + "|";
            salida += iNumeroBiberones.ToString() + "|";
            salida += nCantidadAgua.ToString() + "|";
            salida += nCantidadFormula.ToString() + "|";
            salida += dActualizacion.ToString() + "|";
            return salida;
        }

        /// <summary>
        /// Leaves every field unchanged, since none of them can hold null.
        /// </summary>
        public override void StartNullDto()
        {
        }
        #endregion
    }
}
