/*
 * Holds one ingredient-portion row that ties an ingredient to a developed dish, with a decimal
 * quantity and a deleted flag. Like the dish DTO, it offers empty, copy and full constructors and
 * a pipe-delimited ToString.
 */
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_PorcionIngredienteDto : AbstractDto
    {
        int iCvePorcionIngrediente_Aux;
        /// <summary>
        /// decimal keeps exact base-ten amounts, so a quantity such as 0.1 is stored without binary
        /// rounding.
        /// </summary>
        decimal dCantidad_Aux;
        int iCveIngrediente_Aux;
        int iCvePlatilloDesarrollado_Aux;
        bool bEliminado_Aux;

        public int iCvePorcionIngrediente
        {
            get { return iCvePorcionIngrediente_Aux; }
            set { iCvePorcionIngrediente_Aux = value; }
        }

        public decimal dCantidad
        {
            get { return dCantidad_Aux; }
            set { dCantidad_Aux = value; }
        }

        public int iCveIngrediente
        {
            get { return iCveIngrediente_Aux; }
            set { iCveIngrediente_Aux = value; }
        }

        public int iCvePlatilloDesarrollado
        {
            get { return iCvePlatilloDesarrollado_Aux; }
            set { iCvePlatilloDesarrollado_Aux = value; }
        }

        public bool bEliminado
        {
            get { return bEliminado_Aux; }
            set { bEliminado_Aux = value; }
        }

        public tbl_Pca_PorcionIngredienteDto()
        {
        }

        /// <summary>
        /// All five members are value types, so the copy is independent of dto. A null dto throws
        /// on the first read.
        /// </summary>
        public tbl_Pca_PorcionIngredienteDto(tbl_Pca_PorcionIngredienteDto dto)
        {
            this.iCvePorcionIngrediente = dto.iCvePorcionIngrediente;
            this.dCantidad = dto.dCantidad;
            this.iCveIngrediente = dto.iCveIngrediente;
            this.iCvePlatilloDesarrollado = dto.iCvePlatilloDesarrollado;
            this.bEliminado = dto.bEliminado;
        }
        /// <summary>
        /// Constructor.
        /// </summary>
        public tbl_Pca_PorcionIngredienteDto(
        int iCvePorcionIngrediente,
        decimal dCantidad,
        Int32 iCveIngrediente,
        short iCvePlatilloDesarrollado,
        bool bEliminado)
        {
            this.iCvePorcionIngrediente = iCvePorcionIngrediente;
            this.dCantidad = dCantidad;
            this.iCveIngrediente = iCveIngrediente;
            // This constructor takes the dish key as short, which widens implicitly into the int
            // field. Keys above 32767 can only be set through the property or the copy
            // constructor.
            this.iCvePlatilloDesarrollado = iCvePlatilloDesarrollado;
            this.bEliminado = bEliminado;
        }

        public override string ToString()
        {
            String Trama = "";
            Trama += base.ToString();
            Trama += iCvePorcionIngrediente + "|";
            // decimal formatting follows the current culture and keeps trailing zeros. For
            // example, 1.50m prints as "1.50|" where the decimal separator is a point and as
            // "1,50|" where it is a comma.
            Trama += dCantidad + "|";
            Trama += iCveIngrediente + "|";
            Trama += iCvePlatilloDesarrollado + "|";
            Trama += bEliminado + "|";
            return Trama;
        }
    }
}
