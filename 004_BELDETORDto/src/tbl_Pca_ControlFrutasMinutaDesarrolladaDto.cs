/*
 * Holds one row linking an iCveCatFrutas key and a proportion to an iCveMinutaDesarrollada_Detalle
 * entry, scoped by unit number, delegation, schema and locality keys. The fields have no
 * initializers, so a default instance holds nulls and zeros. Values are set through the
 * eight-value constructor, the copy constructor or the properties, and ToString writes all eight
 * in declaration order.
 */
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_ControlFrutasMinutaDesarrolladaDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private int _iCveControlFrutasMinutaDesarrollada;
        private String _cCveNumeroUnidad;
        private String _cCveDelegacion;
        private String _cCveEsquema;
        private String _cCveLocalidad;
        private int _iCveMinutaDesarrollada_Detalle;
        private int _iCveCatFrutas;
        /// <summary>
        /// Stored as a decimal, so it keeps exact base-10 digits and its scale; for example, 0.50M
        /// prints "0.50".
        /// </summary>
        private decimal _fProporcion;
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public int iCveControlFrutasMinutaDesarrollada
        {
            get { return _iCveControlFrutasMinutaDesarrollada; }
            set { _iCveControlFrutasMinutaDesarrollada = value; }
        }
        public String cCveNumeroUnidad
        {
            get { return _cCveNumeroUnidad; }
            set { _cCveNumeroUnidad = value; }
        }
        public String cCveDelegacion
        {
            get { return _cCveDelegacion; }
            set { _cCveDelegacion = value; }
        }
        public String cCveEsquema
        {
            get { return _cCveEsquema; }
            set { _cCveEsquema = value; }
        }
        public String cCveLocalidad
        {
            get { return _cCveLocalidad; }
            set { _cCveLocalidad = value; }
        }
        public int iCveMinutaDesarrollada_Detalle
        {
            get { return _iCveMinutaDesarrollada_Detalle; }
            set { _iCveMinutaDesarrollada_Detalle = value; }
        }
        public int iCveCatFrutas
        {
            get { return _iCveCatFrutas; }
            set { _iCveCatFrutas = value; }
        }
        public decimal fProporcion
        {
            get { return _fProporcion; }
            set { _fProporcion = value; }
        }

        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public tbl_Pca_ControlFrutasMinutaDesarrolladaDto()
        {
        }

        /// <summary>
        /// Parameters follow the field order and none are checked, so null strings or a negative
        /// proportion are stored as passed.
        /// </summary>
        public tbl_Pca_ControlFrutasMinutaDesarrolladaDto(int CveControlFrutasMinutaDesarrollada, String CveNumeroUnidad, String CveDelegacion, String CveEsquema, String CveLocalidad, int CveMinutaDesarrollada_Detalle, int CveCatFrutas, decimal Proporcion)
        {
            this._iCveControlFrutasMinutaDesarrollada = CveControlFrutasMinutaDesarrollada;
            this._cCveNumeroUnidad = CveNumeroUnidad;
            this._cCveDelegacion = CveDelegacion;
            this._cCveEsquema = CveEsquema;
            this._cCveLocalidad = CveLocalidad;
            this._iCveMinutaDesarrollada_Detalle = CveMinutaDesarrollada_Detalle;
            this._iCveCatFrutas = CveCatFrutas;
            this._fProporcion = Proporcion;
        }

        /// <summary>
        /// All eight members are value types or immutable strings, so the copy is independent; a
        /// null dto throws NullReferenceException.
        /// </summary>
        public tbl_Pca_ControlFrutasMinutaDesarrolladaDto(tbl_Pca_ControlFrutasMinutaDesarrolladaDto dto)
        {
            this._iCveControlFrutasMinutaDesarrollada = dto._iCveControlFrutasMinutaDesarrollada;
            this._cCveNumeroUnidad = dto._cCveNumeroUnidad;
            this._cCveDelegacion = dto._cCveDelegacion;
            this._cCveEsquema = dto._cCveEsquema;
            this._cCveLocalidad = dto._cCveLocalidad;
            this._iCveMinutaDesarrollada_Detalle = dto._iCveMinutaDesarrollada_Detalle;
            this._iCveCatFrutas = dto._iCveCatFrutas;
            this._fProporcion = dto._fProporcion;
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // Fields are read directly, and a null key adds only its "|", so a fresh instance
            // gives "0|||||0|0|0|" after the base text.
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += _iCveControlFrutasMinutaDesarrollada.ToString() + "|";
            sResultado += _cCveNumeroUnidad + "|";
            sResultado += _cCveDelegacion + "|";
            sResultado += _cCveEsquema + "|";
            sResultado += _cCveLocalidad + "|";
            sResultado += _iCveMinutaDesarrollada_Detalle.ToString() + "|";
            sResultado += _iCveCatFrutas.ToString() + "|";
            // decimal.ToString uses the current culture, so the separator may be "," instead of
            // ".".
            sResultado += _fProporcion.ToString() + "|";            
            return sResultado;
        }

    }
}
