/*
 * Represents a rations summary for one unit, delegation, scheme and locality. It holds a creation
 * date, an optional start and end period, optional planned and automatic flags, a send flag, and
 * lists of the censuses and developed menus hanging off it. ToString writes the base text with its
 * own separator, then every scalar field pipe-terminated.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_ConcentradoRacionesDto : AbstractDto
    {
        public int iCveConcentradoRaciones { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        public DateTime dFechaCreacion { get; set; }
        /// <summary>
        /// Nullable dates and flags may be unset; for those, Nullable.ToString in ToString returns
        /// an empty string instead of throwing.
        /// </summary>
        public DateTime? dFechaInicio { get; set; }
        public DateTime? dFechaFin { get; set; }
        public bool? bPlaneado { get; set; }
        public bool? bAutomatico { get; set; }
        public bool bEnviar { get; set; }

        //Foraneas
        public List<Pca_CensoDto> Lista_Pca_CensoDto { get; set; }
        public List<Pca_MinutaDesarrolladaDto> Lista_Pca_MinutaDesarrolladaDto { get; set; }

        public Pca_ConcentradoRacionesDto()
        {
        }

        public override string ToString()
        {
            string cadena = "";

            cadena = base.ToString() + "|";
            cadena = cadena + iCveConcentradoRaciones.ToString() + "|";
            cadena = cadena + CveNumeroUnidad + "|";
            cadena = cadena + CveDelegacion + "|";
            cadena = cadena + CveEsquema + "|";
            cadena = cadena + CveLocalidad + "|";
            // DateTime.ToString follows the current culture, so the same date prints differently
            // under different regional settings. Any reader of this text has to expect that
            // culture's format.
            cadena = cadena + dFechaCreacion.ToString() + "|";
            cadena = cadena + dFechaInicio.ToString() + "|";
            cadena = cadena + dFechaFin.ToString() + "|";
            cadena = cadena + bPlaneado.ToString() + "|";
            cadena = cadena + bAutomatico.ToString() + "|";
            cadena = cadena + bEnviar.ToString() + "|";

            return cadena;
        }

    }
}
