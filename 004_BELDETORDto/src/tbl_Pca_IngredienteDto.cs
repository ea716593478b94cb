/*
 * Models one ingredient row: a numeric key, a description, a gram weight, a set of decimal
 * nutrient amounts, a correction factor, a stock count, catalog keys for subgroup, unit of measure
 * and substitute ingredient, a CBA code and a deleted flag. Its three constructors build an empty
 * row, a copy of another row, or a row from individual arguments, all writing through the plain
 * property setters. ToString emits the seventeen values in declaration order, each closed by a
 * pipe, after the AbstractDto text.
 */
using System;


namespace BELDETOR.Dto
{
    public class tbl_Pca_IngredienteDto : AbstractDto
    {

        /// <summary>
        /// Fields have no initializers, so a parameterless instance holds 0 for the integers, 0m
        /// for the decimals, null for the two strings and false for bEliminado.
        /// </summary>
        private Int32 _iCveIngrediente;
        private string _cDescripcion;
        private Int32 _iGramos;
        private decimal _dKilocalorias;
        private decimal _dProteinas;
        private decimal _dLipidos;
        private decimal _dHidratos;
        private decimal _dHierro;
        private decimal _dSodio;
        private decimal _dPotasio;
        private decimal _dFactorCorreccion;
        private Int32 _iStock;
        /// <summary>
        /// The catalog keys are non-nullable, so they default to 0 rather than null and ToString
        /// never leaves their slots empty.
        /// </summary>
        private Int32 _iCveCatSubGrupoAlimenticio;
        private Int16 _iCveCatUnidadMedida;
        private string _cClaveCBA;
        private Int32 _iCveCatIngredienteSustitucion;
        private bool _bEliminado;

        public tbl_Pca_IngredienteDto() { }

        /// <summary>
        /// Copies each of the seventeen properties from dto through the setters; the two strings
        /// share references, and strings are immutable, so later changes to one object never reach
        /// the other. A null dto throws NullReferenceException.
        /// </summary>
        public tbl_Pca_IngredienteDto(tbl_Pca_IngredienteDto dto)
        {
            this.iCveIngrediente = dto.iCveIngrediente;
            this.cDescripcion = dto.cDescripcion;
            this.iGramos = dto.iGramos;
            this.dKilocalorias = dto.dKilocalorias;
            this.dProteinas = dto.dProteinas;
            this.dLipidos = dto.dLipidos;
            this.dHidratos = dto.dHidratos;
            this.dHierro = dto.dHierro;
            this.dSodio = dto.dSodio;
            this.dPotasio = dto.dPotasio;
            this.dFactorCorreccion = dto.dFactorCorreccion;
            this.iStock = dto.iStock;
            this.iCveCatSubGrupoAlimenticio = dto.iCveCatSubGrupoAlimenticio;
            this.iCveCatUnidadMedida = dto.iCveCatUnidadMedida;
            this.cClaveCBA = dto.cClaveCBA;
            this.iCveCatIngredienteSustitucion = dto.iCveCatIngredienteSustitucion;
            this.bEliminado = dto.bEliminado;
        }

        /// <summary>
        /// The Int16 key widens implicitly into the Int32 property, so this constructor accepts
        /// keys only up to 32767 although the property itself holds larger ones; the sClaveCBA
        /// argument is stored as cClaveCBA.
        /// </summary>
        public tbl_Pca_IngredienteDto(Int16 iCveIngrediente, string cDescripcion, Int32 iGramos, decimal dKilocalorias, decimal dProteinas, decimal dLipidos, decimal dHidratos,
            decimal dHierro, decimal dSodio, decimal dPotasio, decimal dFactorCorreccion, Int32 iStock, Int32 iCveCatSubGrupoAlimenticio, Int16 iCveCatUnidadMedida, string sClaveCBA,
            bool bSustituible, Int32 iCveCatIngredienteSustitucion, bool bEliminado)
        {
            this.iCveIngrediente = iCveIngrediente;
            this.cDescripcion = cDescripcion;
            this.iGramos = iGramos;
            this.dKilocalorias = dKilocalorias;
            this.dProteinas = dProteinas;
            this.dLipidos = dLipidos;
            this.dHidratos = dHidratos;
            this.dHierro = dHierro;
            this.dSodio = dSodio;
            this.dPotasio = dPotasio;
            this.dFactorCorreccion = dFactorCorreccion;
            this.iStock = iStock;
            this.iCveCatSubGrupoAlimenticio = iCveCatSubGrupoAlimenticio;
            this.iCveCatUnidadMedida = iCveCatUnidadMedida;
            this.cClaveCBA = sClaveCBA;
            this.iCveCatIngredienteSustitucion = iCveCatIngredienteSustitucion;
            this.bEliminado = bEliminado;
        }

        public Int32 iCveIngrediente
        {
            get { return _iCveIngrediente; }
            set { _iCveIngrediente = value; }
        }


        public string cDescripcion
        {
            get { return _cDescripcion; }
            set { _cDescripcion = value; }
        }


        public Int32 iGramos
        {
            get { return _iGramos; }
            set { _iGramos = value; }
        }



        public decimal dKilocalorias
        {
            get { return _dKilocalorias; }
            set { _dKilocalorias = value; }
        }


        public decimal dProteinas
        {
            get { return _dProteinas; }
            set { _dProteinas = value; }
        }


        public decimal dLipidos
        {
            get { return _dLipidos; }
            set { _dLipidos = value; }
        }


        public decimal dHidratos
        {
            get { return _dHidratos; }
            set { _dHidratos = value; }
        }


        public decimal dHierro
        {
            get { return _dHierro; }
            set { _dHierro = value; }
        }


        public decimal dSodio
        {
            get { return _dSodio; }
            set { _dSodio = value; }
        }


        public decimal dPotasio
        {
            get { return _dPotasio; }
            set { _dPotasio = value; }
        }


        public decimal dFactorCorreccion
        {
            get { return _dFactorCorreccion; }
            set { _dFactorCorreccion = value; }
        }


        public Int32 iStock
        {
            get { return _iStock; }
            set { _iStock = value; }
        }


        public Int32 iCveCatSubGrupoAlimenticio
        {
            get { return _iCveCatSubGrupoAlimenticio; }
            set { _iCveCatSubGrupoAlimenticio = value; }
        }


        public Int16 iCveCatUnidadMedida
        {
            get { return _iCveCatUnidadMedida; }
            set { _iCveCatUnidadMedida = value; }
        }


        public string cClaveCBA
        {
            get { return _cClaveCBA; }
            set { _cClaveCBA = value; }
        }

        public Int32 iCveCatIngredienteSustitucion
        {
            get { return _iCveCatIngredienteSustitucion; }
            set { _iCveCatIngredienteSustitucion = value; }
        }

        public bool bEliminado
        {
            get { return _bEliminado; }
            set { _bEliminado = value; }
        }

        /// <summary>
        /// Decimals and the flag go through current-culture conversion: dKilocalorias 1.5m prints
        /// "1.5" under a period-decimal culture and "1,5" under a comma-decimal culture, and
        /// bEliminado true prints "True". A null description or CBA code leaves an empty slot, and
        /// the output always has seventeen pipe-closed slots after the base text.
        /// </summary>
        public override String ToString()
        {
            String result = "";
            result = result + base.ToString();
            result = result + iCveIngrediente + "|";
            result = result + cDescripcion + "|";
            result = result + iGramos + "|";
            result = result + dKilocalorias + "|";
            result = result + dProteinas + "|";
            result = result + dLipidos + "|";
            result = result + dHidratos + "|";
            result = result + dHierro + "|";
            result = result + dSodio + "|";
            result = result + dPotasio + "|";
            result = result + dFactorCorreccion + "|";
            result = result + iStock + "|";
            result = result + iCveCatSubGrupoAlimenticio + "|";
            result = result + iCveCatUnidadMedida + "|";
            result = result + cClaveCBA + "|";
            result = result + iCveCatIngredienteSustitucion + "|";
            result = result + bEliminado + "|";
            return result;
        }

    }
}
