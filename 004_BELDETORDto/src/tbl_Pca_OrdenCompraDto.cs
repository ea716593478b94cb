/*
 * Holds an order header: a long key, four string codes, two dates, an option code and a closed
 * flag. Values come from setters, the parameterized constructor or the copy constructor. ToString
 * writes them after the parent's text as a pipe-terminated line. tbl_Pca_OrdenCompra_DetalleDto
 * extends this type and chains to its copy constructor.
 */
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_OrdenCompraDto : AbstractDto
    {
        /// <summary>
        /// The fields have no initializers, so strings start null, dates at DateTime.MinValue,
        /// numbers at 0 and _bOrdenCerrada at false.
        /// </summary>
        private long _iCveOrdenCompra;
        private string _cCveNumeroUnidad;
        private string _cCveDelegacion;
        private string _cCveEsquema;
        private string _cCveLocalidad;
        private DateTime _dFechaElaboracion;
        private DateTime _dFechaSurtido;
        private int _iCveOpcionSurtido;
        private bool _bOrdenCerrada;

        public tbl_Pca_OrdenCompraDto()
        {
        }
        //copy constructor
        public tbl_Pca_OrdenCompraDto(tbl_Pca_OrdenCompraDto dto)
        {
            // Inside this class iCveOrdenCompra always means the long property, even when this or
            // dto is a tbl_Pca_OrdenCompra_DetalleDto, because the subclass's property hides it
            // rather than overriding it.
            this.iCveOrdenCompra = dto.iCveOrdenCompra;
            this.cCveNumeroUnidad = dto.cCveNumeroUnidad;
            this.cCveDelegacion = dto.cCveDelegacion;
            this.cCveEsquema = dto.cCveEsquema;
            this.cCveLocalidad = dto.cCveLocalidad;
            this.dFechaElaboracion = dto.dFechaElaboracion;
            this.dFechaSurtido = dto.dFechaSurtido;
            this.iCveOpcionSurtido = dto.iCveOpcionSurtido;
            this.bOrdenCerrada = dto.bOrdenCerrada;
        }
        //constructor parametrizado
        public tbl_Pca_OrdenCompraDto(long iCveOrdenCompra, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, DateTime dFechaElaboracion, DateTime dFechaSurtido, int iCveOpcionSurtido, bool bOrdenCerrada)
        {
            // The four string parameters share a type, so swapping two of them at a call site
            // compiles without error and silently stores each code in the wrong property.
            this.iCveOrdenCompra = iCveOrdenCompra;
            this.cCveNumeroUnidad = CveNumeroUnidad;
            this.cCveDelegacion = CveDelegacion;
            this.cCveEsquema = CveEsquema;
            this.cCveLocalidad = CveLocalidad;
            this.dFechaElaboracion = dFechaElaboracion;
            this.dFechaSurtido = dFechaSurtido;
            this.iCveOpcionSurtido = iCveOpcionSurtido;
            this.bOrdenCerrada = bOrdenCerrada;
        }

        public long iCveOrdenCompra
        {
            get { return _iCveOrdenCompra; }
            set { _iCveOrdenCompra = value; }
        }
        public string cCveNumeroUnidad
        {
            get { return _cCveNumeroUnidad; }
            set { _cCveNumeroUnidad = value; }
        }
        public string cCveDelegacion
        {
            get { return _cCveDelegacion; }
            set { _cCveDelegacion = value; }
        }
        public string cCveEsquema
        {
            get { return _cCveEsquema; }
            set { _cCveEsquema = value; }
        }
        public string cCveLocalidad
        {
            get { return _cCveLocalidad; }
            set { _cCveLocalidad = value; }
        }
        public DateTime dFechaElaboracion
        {
            get { return _dFechaElaboracion; }
            set { _dFechaElaboracion = value; }
        }
        public DateTime dFechaSurtido
        {
            get { return _dFechaSurtido; }
            set { _dFechaSurtido = value; }
        }
        public int iCveOpcionSurtido
        {
            get { return _iCveOpcionSurtido; }
            set { _iCveOpcionSurtido = value; }
        }
        public bool bOrdenCerrada
        {
            get { return _bOrdenCerrada; }
            set { _bOrdenCerrada = value; }
        }

        public override string ToString()
        {
            string s = "";
            s += base.ToString();
            // Null strings print as empty slots and bOrdenCerrada prints as True or False.
            // Example: key 12, option 1 and an open order give "12|" at the start and "1|False|"
            // at the end.
            s += this.iCveOrdenCompra + "|";
            s += this.cCveNumeroUnidad + "|";
            s += this.cCveDelegacion + "|";
            s += this.cCveEsquema + "|";
            s += this.cCveLocalidad + "|";
            s += this.dFechaElaboracion + "|";
            s += this.dFechaSurtido + "|";
            s += this.iCveOpcionSurtido + "|";
            s += this.bOrdenCerrada + "|";
            return s;
        }
    }
}
