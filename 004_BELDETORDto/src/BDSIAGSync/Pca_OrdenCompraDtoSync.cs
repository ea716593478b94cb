/*
 * Holds one record of nine values on top of BaseDto: an int key, four strings, two non-nullable
 * DateTimes, the int iCveOpcionSurtido and the bool bOrdenCerrada. It can be built empty, from all
 * nine values, or as a copy of another instance. ToString writes a pipe-delimited line after the
 * base class's text, with both dates shortened to the date part.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable]
    public class Pca_OrdenCompraDtoSync : BaseDto
    {
        #region "Propiedades"
        public int iCveOrdenCompra { get; set; }
        
        public string sCveNumeroUnidad { get; set; }
        
        public string sCveDelegacion { get; set; }
        
        public string sCveEsquema { get; set; }
        
        public string sCveLocalidad { get; set; }
        
        /// <summary>
        /// Both dates are non-nullable. An empty-constructed instance holds DateTime.MinValue in
        /// each, and ToString prints that value as an ordinary date rather than an empty slot.
        /// </summary>
        public DateTime dFechaElaboracion { get; set; }
        
        public DateTime dFechaSurtido { get; set; }
        
        public int iCveOpcionSurtido { get; set; }
        
        public bool bOrdenCerrada { get; set; }
        #endregion
        #region "Constructores"
        public Pca_OrdenCompraDtoSync() : base ()
        {
        }

        /// <summary>
        /// The parameters follow property order. FechaElaboracion and FechaSurtido share a type, so
        /// swapping them compiles without notice.
        /// </summary>
        public Pca_OrdenCompraDtoSync(int CveOrdenCompra, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, DateTime FechaElaboracion, DateTime FechaSurtido, int CveOpcionSurtido, bool OrdenCerrada)
        {
            this.iCveOrdenCompra = CveOrdenCompra;
            this.sCveNumeroUnidad = CveNumeroUnidad;
            this.sCveDelegacion = CveDelegacion;
            this.sCveEsquema = CveEsquema;
            this.sCveLocalidad = CveLocalidad;
            this.dFechaElaboracion = FechaElaboracion;
            this.dFechaSurtido = FechaSurtido;
            this.iCveOpcionSurtido = CveOpcionSurtido;
            this.bOrdenCerrada = OrdenCerrada;
        }

        /// <summary>
        /// Copies each field. DateTime and bool are structs and strings are immutable, so the copy
        /// stays independent of dto. A null dto throws NullReferenceException.
        /// </summary>
        public Pca_OrdenCompraDtoSync(Pca_OrdenCompraDtoSync dto)
        {
            this.iCveOrdenCompra = dto.iCveOrdenCompra;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveEsquema = dto.sCveEsquema;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.dFechaElaboracion = dto.dFechaElaboracion;
            this.dFechaSurtido = dto.dFechaSurtido;
            this.iCveOpcionSurtido = dto.iCveOpcionSurtido;
            this.bOrdenCerrada = dto.bOrdenCerrada;
        }
        #endregion
        #region "Metodos"
        /// <summary>
        /// Each of the nine values is followed by "|", so the line ends with a separator.
        /// </summary>
        public override string ToString()
        {
            string sMensaje = "";
            sMensaje += base.ToString();
            sMensaje = sMensaje + this.iCveOrdenCompra.ToString() + "|";
            sMensaje = sMensaje + this.sCveNumeroUnidad + "|";
            sMensaje = sMensaje + this.sCveDelegacion + "|";
            sMensaje = sMensaje + this.sCveEsquema + "|";
            sMensaje = sMensaje + this.sCveLocalidad + "|";
            // ToShortDateString keeps only the date in the current culture's short pattern. Two
            // orders dated the same day at different times therefore print identically.
            sMensaje = sMensaje + this.dFechaElaboracion.ToShortDateString() + "|";
            sMensaje = sMensaje + this.dFechaSurtido.ToShortDateString() + "|";
            sMensaje = sMensaje + this.iCveOpcionSurtido.ToString() + "|";
            sMensaje = sMensaje + this.bOrdenCerrada.ToString() + "|";
            return sMensaje;
        }
        #endregion
    }
}
