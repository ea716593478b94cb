/*
 * Holds one detail row: two integer keys, four string codes, a presentation text, a decimal
 * amount, an entry date and a send flag. It also holds a parent DTO and a list of related DTOs.
 * ToString writes the ten scalar values after the base text as segments that each end in "|".
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace BELDETOR.Dto
{
    public class Pca_StockAlimentos_DetalleDto : AbstractDto
    {
        public Int32 iCveStockAlimentosDetalle { get; set; }
        public String CveNumeroUnidad { get; set; }
        public String CveDelegacion { get; set; }
        public String CveEsquema { get; set; }
        public String CveLocalidad { get; set; }
        public Int32 iCveStockAlimentos { get; set; }
        public String cPresentacion { get; set; }
        public decimal dExistencia { get; set; }
        public DateTime dFechaEntrada { get; set; }
        public Boolean bEnviar { get; set; }

        /// <summary>
        /// The constructor sets nothing, so both members start null. ToString never reads them, so
        /// a missing parent or list cannot make it throw.
        /// </summary>
        public Pca_StockAlimentosDto Pca_StockAlimentosDto { get; set; }
        public List<Pca_MovimientosStockDto> Lista_Pca_MovimientosStockDto { get; set; }

        public Pca_StockAlimentos_DetalleDto()
        {

        }

        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena += iCveStockAlimentosDetalle.ToString() + "|";
            cadena += CveNumeroUnidad + "|";
            cadena += CveDelegacion + "|";
            cadena += CveEsquema + "|";
            cadena += CveLocalidad + "|";
            cadena += iCveStockAlimentos.ToString() + "|";
            cadena += cPresentacion + "|";
            // decimal and DateTime ToString use the current culture, so these two segments change
            // shape with it; for example, 2.5 may print as "2,5". An unset dFechaEntrada holds
            // DateTime.MinValue and prints that.
            cadena += dExistencia.ToString() + "|";
            cadena += dFechaEntrada.ToString() + "|";
            cadena += bEnviar.ToString() + "|";
            return cadena;
        }
    }
}
