/*
 * Holds one report row: three ints and five strings, related to food stock by their names. Each
 * value sits in a public field that also has a matching public property, so callers can use either
 * path on the same storage. The class has empty, full and copy constructors, and ToString renders
 * the values pipe-separated after the base class text.
 */
namespace BELDETOR.Dto.Placa
{
    public class Pca_StockAlimentosAlarmaRptDto : AbstractDto
    {
        /// <summary>
        /// These fields are public, so writing _iStock directly has the same effect as setting
        /// iStock, and both reads see the same value.
        /// </summary>
        public int _iStock;
        public int _iRaciones;
        public string _cAlimento;
        public string _cRacionNino;
        public string _cUnidad;
        public string _cCantidadSolicitar;
        public string _cCapacidadPres;
        public int _iCantPres;
        /// <summary>
        /// Sets the defaults in the constructor rather than in initializers: zero for the ints and
        /// empty strings for the texts.
        /// </summary>
        public Pca_StockAlimentosAlarmaRptDto()
        {
            _iStock = 0;
            _iRaciones = 0;
            _cAlimento = "";
            _cRacionNino = "";
            _cUnidad = "";
            _cCantidadSolicitar = "";
            _cCapacidadPres = "";
            _iCantPres = 0;
        }
        /// <summary>
        /// The parameters reuse the field names, so each assignment needs 'this.' to reach the
        /// field. Without it, the parameter would be assigned to itself and the field would keep
        /// its default.
        /// </summary>
        public Pca_StockAlimentosAlarmaRptDto(int _iStock, int _iRaciones, string _cAlimento, string _cRacionNino, string _cUnidad, string _cCantidadSolicitar, string _cCapacidadPres, int _iCantPres)
        {
            this._iStock = _iStock;
            this._iRaciones = _iRaciones;
            this._cAlimento = _cAlimento;
            this._cRacionNino = _cRacionNino;
            this._cUnidad = _cUnidad;
            this._cCantidadSolicitar = _cCantidadSolicitar;
            this._cCapacidadPres = _cCapacidadPres;
            this._iCantPres = _iCantPres;
        }
        /// <summary>
        /// Copies all eight fields. A null argument throws NullReferenceException, and any base
        /// state comes from AbstractDto's parameterless constructor.
        /// </summary>
        public Pca_StockAlimentosAlarmaRptDto(Pca_StockAlimentosAlarmaRptDto dto)
        {
            this._iStock = dto._iStock;
            this._iRaciones = dto._iRaciones;
            this._cAlimento = dto._cAlimento;
            this._cRacionNino = dto._cRacionNino;
            this._cUnidad = dto._cUnidad;
            this._cCantidadSolicitar = dto._cCantidadSolicitar;
            this._cCapacidadPres = dto._cCapacidadPres;
            this._iCantPres = dto._iCantPres;
        }
        public int iStock { get { return _iStock; } set { _iStock = value; } }
        public int iRaciones { get { return _iRaciones; } set { _iRaciones = value; } }
        public string cAlimento { get { return _cAlimento; } set { _cAlimento = value; } }
        public string cRacionNino { get { return _cRacionNino; } set { _cRacionNino = value; } }
        public string cUnidad { get { return _cUnidad; } set { _cUnidad = value; } }
        public string cCantidadSolicitar { get { return _cCantidadSolicitar; } set { _cCantidadSolicitar = value; } }
        public string cCapacidadPres { get { return _cCapacidadPres; } set { _cCapacidadPres = value; } }
        public int iCantPres { get { return _iCantPres; } set { _iCantPres = value; } }

        /// <summary>
        /// Reads the fields directly rather than through the properties, which gives the same
        /// values. For stock 10, rations 4, "Leche", "200", "ml", "2", "1L" and 3, the text after
        /// the base part is "10|4|Leche|200|ml|2|1L|3|".
        /// </summary>
        public override string ToString()
        {
            string skey = "";
            skey += base.ToString();
            skey += _iStock + "|";
            skey += _iRaciones + "|";
            skey += _cAlimento + "|";
            skey += _cRacionNino + "|";
            skey += _cUnidad + "|";
            skey += _cCantidadSolicitar + "|";
            skey += _cCapacidadPres + "|";
            skey += _iCantPres + "|";
            return skey;
        }
    }
}
