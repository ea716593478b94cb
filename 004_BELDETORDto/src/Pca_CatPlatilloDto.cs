/*
 * Holds one catalog dish: a key, a description and a deletion flag, plus the suggested-dish flag
 * and lists linking the dish to developed-menu detail rows and menu-dish rows. ToString renders
 * the key, description and deletion flag as pipe-terminated text after the base class's text.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatPlatilloDto : AbstractDto
    {
        public int iCveCatPlatillo { get; set; }
        public string cDescripcion { get; set; }
        public bool bEliminado { get; set; }
        /// <summary>A suggested dish: the developed-menu report lists it without quantities (no query fills it).</summary>
        public bool bPlatilloSugerido { get; set; }
        //Foraneas
        public List<Pca_MinutaDesarrollada_DetalleDto> Lista_Pca_MinutaDesarrollada_DetalleDto { get; set; }
        public List<Pca_MenuPlatilloDesarrolladoDto> Lista_Pca_MenuPlatilloDesarrollado { get; set; }

        public Pca_CatPlatilloDto()
        {
        }

        public override string ToString()
        {
            string cadena = "";

            cadena = cadena + base.ToString();
            // Each value is followed by "|", so key 7, description "Sopa" and not deleted give the
            // base text plus "7|Sopa|False|".
            cadena = cadena + this.iCveCatPlatillo.ToString() + "|";
            cadena = cadena + this.cDescripcion + "|";
            cadena = cadena + this.bEliminado.ToString() + "|";

            return cadena;
        }
    }
}
