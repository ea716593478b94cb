/*
 * Holds one row of twelve values on top of BaseDto: an int key, four strings, six nullable
 * numbers, dates and a bool, and a non-nullable Int16 tiEstatusIntercambio. It can be built empty,
 * from all twelve values, or as a copy of another instance. ToString writes each value into a
 * pipe-delimited line, and a null nullable becomes an empty slot instead of throwing.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable]
    public class Pca_MinutaDesarrolladaDtoSync : BaseDto
    {
        #region "Propiedades"
        public int iCveMinutaDesarrollada { get; set; }
        
        public string sCveNumeroUnidad { get; set; }
        
        public string sCveDelegacion { get; set; }
        
        public string sCveEsquema { get; set; }
        
        public string sCveLocalidad { get; set; }
        
        /// <summary>
        /// The fields from iNumeroMinuta through iCveOrdenCompra are nullable, so a missing value
        /// can be stored as null instead of a placeholder number or date.
        /// </summary>
        public int? iNumeroMinuta { get; set; }
        
        public int? iCveConcentradoRaciones { get; set; }
        
        public DateTime? dFechaElaboracion { get; set; }
        
        public DateTime? dFechaAplicacion { get; set; }
        
        public bool? bFrutaAsignada { get; set; }
        
        public int? iCveOrdenCompra { get; set; }
        
        /// <summary>
        /// tiEstatusIntercambio is a plain Int16, unlike the fields just above it. An instance made
        /// with the parameterless constructor therefore holds 0 here, not null.
        /// </summary>
        public Int16 tiEstatusIntercambio { get; set; }
        #endregion
        #region "Constructores"
        public Pca_MinutaDesarrolladaDtoSync() : base ()
        {
        }

        /// <summary>
        /// The parameters follow property order. The nullable ones accept null directly, so callers
        /// can pass absent values through this constructor.
        /// </summary>
        public Pca_MinutaDesarrolladaDtoSync(int CveMinutaDesarrollada, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, int? NumeroMinuta, int? CveConcentradoRaciones, DateTime? FechaElaboracion, DateTime? FechaAplicacion, bool? FrutaAsignada, int? CveOrdenCompra, Int16 EstatusIntercambio)
        {
            this.iCveMinutaDesarrollada = CveMinutaDesarrollada;
            this.sCveNumeroUnidad = CveNumeroUnidad;
            this.sCveDelegacion = CveDelegacion;
            this.sCveEsquema = CveEsquema;
            this.sCveLocalidad = CveLocalidad;
            this.iNumeroMinuta = NumeroMinuta;
            this.iCveConcentradoRaciones = CveConcentradoRaciones;
            this.dFechaElaboracion = FechaElaboracion;
            this.dFechaAplicacion = FechaAplicacion;
            this.bFrutaAsignada = FrutaAsignada;
            this.iCveOrdenCompra = CveOrdenCompra;
            this.tiEstatusIntercambio = EstatusIntercambio;
        }

        /// <summary>
        /// Copies each field. Nullable and string values cannot be shared mutably, so the two
        /// instances stay independent afterwards. A null dto throws NullReferenceException.
        /// </summary>
        public Pca_MinutaDesarrolladaDtoSync(Pca_MinutaDesarrolladaDtoSync dto)
        {
            this.iCveMinutaDesarrollada = dto.iCveMinutaDesarrollada;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveEsquema = dto.sCveEsquema;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.iNumeroMinuta = dto.iNumeroMinuta;
            this.iCveConcentradoRaciones = dto.iCveConcentradoRaciones;
            this.dFechaElaboracion = dto.dFechaElaboracion;
            this.dFechaAplicacion = dto.dFechaAplicacion;
            this.bFrutaAsignada = dto.bFrutaAsignada;
            this.iCveOrdenCompra = dto.iCveOrdenCompra;
            this.tiEstatusIntercambio = dto.tiEstatusIntercambio;
        }
        #endregion
        #region "Metodos"
        public override string ToString()
        {
            string sMensaje = "";
            sMensaje += base.ToString();
            sMensaje = sMensaje + this.iCveMinutaDesarrollada.ToString() + "|";
            sMensaje = sMensaje + this.sCveNumeroUnidad + "|";
            sMensaje = sMensaje + this.sCveDelegacion + "|";
            sMensaje = sMensaje + this.sCveEsquema + "|";
            sMensaje = sMensaje + this.sCveLocalidad + "|";
            // Nullable<int>.ToString returns an empty string when no value is present. A null
            // iNumeroMinuta therefore yields "||" here instead of an exception.
            sMensaje = sMensaje + this.iNumeroMinuta.ToString() + "|";
            sMensaje = sMensaje + this.iCveConcentradoRaciones.ToString() + "|";
            // Dates are checked with HasValue before calling Value. A present date prints as the
            // culture's short date only, so a time of 14:30 on that day is dropped. A null date
            // prints nothing.
            sMensaje = sMensaje + (this.dFechaElaboracion.HasValue ? this.dFechaElaboracion.Value.ToShortDateString() : "") + "|";
            sMensaje = sMensaje + (this.dFechaAplicacion.HasValue ? this.dFechaAplicacion.Value.ToShortDateString() : "") + "|";
            // A bool? prints "True" or "False", or nothing at all when it is null.
            sMensaje = sMensaje + this.bFrutaAsignada.ToString() + "|";
            sMensaje = sMensaje + this.iCveOrdenCompra.ToString() + "|";
            sMensaje = sMensaje + this.tiEstatusIntercambio.ToString() + "|";
            return sMensaje;
        }
        #endregion
    }
}
