/*
 * Holds a short key, a description and a deleted flag, plus two lists of related DTOs. ToString
 * writes the three scalar values after the base text as segments that each end in "|".
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatTiempoAlimentacionDto : AbstractDto
    {
        public Int16 iCveCatTiempoAlimentacion { get; set; }
        public String cDescripcion { get; set; }
        public Boolean bEliminado { get; set; }

        /// <summary>
        /// No constructor creates these two lists, so they stay null until a caller assigns them,
        /// and ToString leaves them out. With key 3, description "X" and flag false, the output is
        /// the base text, then "3|X|False|".
        /// </summary>
        public List<Pca_HorarioAlimentacionDto> Lista_Pca_HorarioAlimentacionDto { get; set; }
        public List<Pca_MinutaDesarrollada_DetalleDto> Lista_Pca_MinutaDesarrollada_DetalleDto { get; set; }
        public Pca_CatTiempoAlimentacionDto()
        {

        }

        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena += iCveCatTiempoAlimentacion.ToString() + "|"; 
            cadena += cDescripcion + "|"; 
            cadena += bEliminado.ToString() + "|"; 
            return cadena;
        }
    }
}
