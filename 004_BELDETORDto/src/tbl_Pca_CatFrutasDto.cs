/*
 * Describes one fruit catalogue row: a key, a description, optional proportions for water and for
 * a dish, a correction factor, an assignment key, a unit-of-measure key and a deleted flag. Each
 * field sits just above its property. Values come from the setters, the eight-value constructor,
 * or a copy constructor that goes through the properties. ToString joins the eight values with
 * pipes after the base text.
 */
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_CatFrutasDto : AbstractDto
    {
        /// <summary>
        /// No field in this class has an initializer, so a default instance holds 0, null, 0m and
        /// false.
        /// </summary>
        private int _iCveCatFrutas;
        public int iCveCatFrutas
        {
            get { return _iCveCatFrutas; }
            set { _iCveCatFrutas = value; }
        }

        private string _cDescripcion;
        public string cDescripcion
        {
            get { return _cDescripcion; }
            set { _cDescripcion = value; }
        }

        /// <summary>
        /// A null proportion means no value was given, which is distinct from 0.
        /// </summary>
        private decimal? _dProporcionParaAgua;
        public decimal? dProporcionParaAgua
        {
            get { return _dProporcionParaAgua; }
            set { _dProporcionParaAgua = value; }
        }

        private decimal? _dProporcionParaPlatillo;
        public decimal? dProporcionParaPlatillo
        {
            get { return _dProporcionParaPlatillo; }
            set { _dProporcionParaPlatillo = value; }
        }

        private decimal _dFactorCorreccion;
        public decimal dFactorCorreccion
        {
            get { return _dFactorCorreccion; }
            set { _dFactorCorreccion = value; }
        }

        private int _iCveAsignacionAguaPlatillo;
        public int iCveAsignacionAguaPlatillo
        {
            get { return _iCveAsignacionAguaPlatillo; }
            set { _iCveAsignacionAguaPlatillo = value; }
        }

        private short _iCveCatUnidadMedida;
        public short iCveCatUnidadMedida
        {
            get { return _iCveCatUnidadMedida; }
            set { _iCveCatUnidadMedida = value; }
        }

        private bool _bEliminado;
        public bool bEliminado
        {
            get { return _bEliminado; }
            set { _bEliminado = value; }
        }
        public tbl_Pca_CatFrutasDto()
        {
        }

        /// <summary>
        /// Copies through the properties, which only store the values. A null argument throws
        /// NullReferenceException.
        /// </summary>
        public tbl_Pca_CatFrutasDto(tbl_Pca_CatFrutasDto dto)
        {
                this.iCveCatFrutas = dto.iCveCatFrutas;
                this.cDescripcion = dto.cDescripcion;
                this.dProporcionParaAgua = dto.dProporcionParaAgua;
                this.dProporcionParaPlatillo = dto.dProporcionParaPlatillo;
                this.dFactorCorreccion = dto.dFactorCorreccion;
                this.iCveAsignacionAguaPlatillo = dto.iCveAsignacionAguaPlatillo;
                this.iCveCatUnidadMedida = dto.iCveCatUnidadMedida;
                this.bEliminado = dto.bEliminado;
        }

        /// <summary>
        /// The description parameter is named sDescripcion but is stored in cDescripcion.
        /// </summary>
        public tbl_Pca_CatFrutasDto(int iCveCatFrutas, string sDescripcion, decimal? dProporcionParaAgua, decimal? dProporcionParaPlatillo
            , decimal dFactorCorreccion, int iCveAsignacionAguaPlatillo, short iCveCatUnidadMedida, bool bEliminado)
        {
                this.iCveCatFrutas = iCveCatFrutas;
                this.cDescripcion = sDescripcion;
                this.dProporcionParaAgua = dProporcionParaAgua;
                this.dProporcionParaPlatillo = dProporcionParaPlatillo;
                this.dFactorCorreccion = dFactorCorreccion;
                this.iCveAsignacionAguaPlatillo = iCveAsignacionAguaPlatillo;
                this.iCveCatUnidadMedida = iCveCatUnidadMedida;
                this.bEliminado = bEliminado;
        }

        public override String ToString()
        {
             String cadena = "";

            cadena += base.ToString();
            cadena += this.iCveCatFrutas + "|";
            cadena += this.cDescripcion + "|";
            // A null proportion prints as nothing, so a row with key 5, no water proportion and a
            // dish proportion of 0.25 begins with "5|<description>||0.25|"; the decimal separator
            // follows the current culture.
            cadena += this.dProporcionParaAgua + "|";
            cadena += this.dProporcionParaPlatillo + "|";
            cadena += this.dFactorCorreccion + "|";
            cadena += this.iCveAsignacionAguaPlatillo + "|";
            cadena += this.iCveCatUnidadMedida + "|";
            cadena += this.bEliminado + "|";
            

            return cadena;
        }
    }
}
