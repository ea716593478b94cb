/*
 * Models one developed menu for a unit, delegation, scheme and locality. It holds a menu number,
 * links to a rations summary and a purchase order, elaboration and application dates, a
 * fruit-assigned flag, a send flag and an exchange status. Navigation properties reach the summary
 * and the order, and lists hold its detail rows and meal-time exchanges. ToString concatenates the
 * key, location codes, number, links, dates, fruit flag and order key, each pipe-terminated.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_MinutaDesarrolladaDto : AbstractDto
    {
        /// <summary>
        /// A 64-bit key, while detail rows store their parent key as int. Copying it into a detail
        /// row needs an explicit cast, and only keys up to 2,147,483,647 fit.
        /// </summary>
        public Int64 iCveMinutaDesarrollada { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        public int? iNumeroMinuta { get; set; }
        public int? iCveConcentradoRaciones { get; set; }
        public DateTime? dFechaElaboracion { get; set; }
        public DateTime? dFechaAplicacion { get; set; }
        public bool? bFrutaAsignada { get; set; }
        public int? iCveOrdenCompra { get; set; }
        public bool bEnviar { get; set; }
        /// <summary>
        /// An Int16 status that stays 0 unless a caller sets it.
        /// </summary>
        public Int16 iEstatusIntercambio { get; set; }

        //Foraneas
        public Pca_ConcentradoRacionesDto Pca_ConcentradoRacionesDto { get; set; }
        public Pca_OrdenCompraDto Pca_OrdenCompraDto { get; set; }
        public List<Pca_MinutaDesarrollada_DetalleDto> Lista_Pca_MinutaDesarrollada_DetalleDto { get; set; }
        public List<Pca_IntercambioTiempoAlimentacionDto> Lista_Pca_IntercambioTiempoAlimentacionDto { get; set; }

        public Pca_MinutaDesarrolladaDto()
        {
        }

        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena = cadena + this.iCveMinutaDesarrollada.ToString() + "|";
            cadena = cadena + this.CveNumeroUnidad + "|";
            cadena = cadena + this.CveDelegacion + "|";
            cadena = cadena + this.CveEsquema + "|";
            cadena = cadena + this.CveLocalidad + "|";
            // Unset nullable values print as empty segments: with locality "L1" and both
            // iNumeroMinuta and iCveConcentradoRaciones null, the text reads "...L1|||".
            cadena = cadena + this.iNumeroMinuta.ToString() + "|";
            cadena = cadena + this.iCveConcentradoRaciones.ToString() + "|";
            cadena = cadena + this.dFechaElaboracion.ToString() + "|";
            cadena = cadena + this.dFechaAplicacion.ToString() + "|";
            cadena = cadena + this.bFrutaAsignada.ToString() + "|";
            cadena = cadena + this.iCveOrdenCompra.ToString() + "|";
            return cadena;
        }
    }
}
