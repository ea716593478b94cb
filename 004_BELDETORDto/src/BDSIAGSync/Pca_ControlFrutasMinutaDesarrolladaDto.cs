/*
 * Holds one Pca_ControlFrutasMinutaDesarrollada entry as eight values, each behind a plain get/set
 * property. An instance is filled one property at a time, through the eight-argument constructor,
 * or by copying another instance. ToString writes base.ToString() and then the eight values in
 * declaration order, each followed by a pipe, so that order sets the layout of the text row.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// The attribute lets runtime formatters such as BinaryFormatter serialize the instance's
    /// fields, including the backing fields declared below.
    /// </summary>
    [Serializable]
    public class Pca_ControlFrutasMinutaDesarrolladaDto : BaseDto
    {
        /// <summary>
        /// None of the backing fields has an initializer, so the ints and the decimal start at 0
        /// and the strings start at null until a constructor or setter assigns them.
        /// </summary>
        int _CveControlFrutasMinutaDesarrollada;
        public int iCveControlFrutasMinutaDesarrollada
        {
            get {
                return _CveControlFrutasMinutaDesarrollada;
            }
            set
            {
                _CveControlFrutasMinutaDesarrollada = value;
            }
        }
        string _CveNumeroUnidad;
        public string cCveNumeroUnidad
        {
            get {
                return _CveNumeroUnidad;
            }
            set
            {
                _CveNumeroUnidad = value;
            }
        }
        string _CveDelegacion;
        public string cCveDelegacion
        {
            get {
                return _CveDelegacion;
            }
            set
            {
                _CveDelegacion = value;
            }
        }
        string _CveEsquema;
        public string cCveEsquema
        {
            get {
                return _CveEsquema;
            }
            set
            {
                _CveEsquema = value;
            }
        }
        string _CveLocalidad;
        public string cCveLocalidad
        {
            get {
                return _CveLocalidad;
            }
            set
            {
                _CveLocalidad = value;
            }
        }
        int _CveMinutaDesarrollada_Detalle;
        public int iCveMinutaDesarrollada_Detalle
        {
            get {
                return _CveMinutaDesarrollada_Detalle;
            }
            set
            {
                _CveMinutaDesarrollada_Detalle = value;
            }
        }
        int _CveCatFrutas;
        public int iCveCatFrutas
        {
            get {
                return _CveCatFrutas;
            }
            set
            {
                _CveCatFrutas = value;
            }
        }
        decimal _Proporcion;
        public decimal fProporcion
        {
            get {
                return _Proporcion;
            }
            set
            {
                _Proporcion = value;
            }
        }
        #region Constructors
        /// <summary>
        /// Every field stays at its default, so a fresh instance prints its four string fields as
        /// empty segments and its numbers as 0.
        /// </summary>
        public Pca_ControlFrutasMinutaDesarrolladaDto() { }

        /// <summary>
        /// Arguments map one-to-one, in order, onto the properties. No value is checked, so null
        /// strings are stored as given.
        /// </summary>
        public Pca_ControlFrutasMinutaDesarrolladaDto(
int CveControlFrutasMinutaDesarrollada,
string CveNumeroUnidad,
string CveDelegacion,
string CveEsquema,
string CveLocalidad,
int CveMinutaDesarrollada_Detalle,
int CveCatFrutas,
decimal Proporcion)
        {
            this.iCveControlFrutasMinutaDesarrollada = CveControlFrutasMinutaDesarrollada;
            this.cCveNumeroUnidad = CveNumeroUnidad;
            this.cCveDelegacion = CveDelegacion;
            this.cCveEsquema = CveEsquema;
            this.cCveLocalidad = CveLocalidad;
            this.iCveMinutaDesarrollada_Detalle = CveMinutaDesarrollada_Detalle;
            this.iCveCatFrutas = CveCatFrutas;
            this.fProporcion = Proporcion;
        }

        /// <summary>
        /// Copies every value through the properties. Strings are immutable, so a later change to a
        /// property on either instance does not show in the other.
        /// </summary>
        public Pca_ControlFrutasMinutaDesarrolladaDto(Pca_ControlFrutasMinutaDesarrolladaDto dto)
        {
            this.iCveControlFrutasMinutaDesarrollada = dto.iCveControlFrutasMinutaDesarrollada;
            this.cCveNumeroUnidad = dto.cCveNumeroUnidad;
            this.cCveDelegacion = dto.cCveDelegacion;
            this.cCveEsquema = dto.cCveEsquema;
            this.cCveLocalidad = dto.cCveLocalidad;
            this.iCveMinutaDesarrollada_Detalle = dto.iCveMinutaDesarrollada_Detalle;
            this.iCveCatFrutas = dto.iCveCatFrutas;
            this.fProporcion = dto.fProporcion;
        #endregion

        }
        #region Methods
        /// <summary>
        /// Builds the row by concatenation. For example, with base text B and values 7, "U1", "D",
        /// "E", "L", 3, 12 and 0.5, the result is B7|U1|D|E|L|3|12|0.5|, provided the culture uses
        /// a dot as its decimal separator.
        /// </summary>
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.iCveControlFrutasMinutaDesarrollada.ToString() + "|";
            row = row + this.cCveNumeroUnidad + "|";
            row = row + this.cCveDelegacion + "|";
            row = row + this.cCveEsquema + "|";
            row = row + this.cCveLocalidad + "|";
            row = row + this.iCveMinutaDesarrollada_Detalle.ToString() + "|";
            row = row + this.iCveCatFrutas.ToString() + "|";
            // decimal.ToString() follows the current culture, so the same value can print as 0,5
            // under a culture with a comma separator. A null string field above adds nothing but
            // its pipe.
            row = row + this.fProporcion.ToString() + "|";
            return row;
        }
        #endregion Methods
    }
}
