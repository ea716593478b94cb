/*
 * Holds one menu: key, consecutive number, description, dietary regime key and deletion flag. It
 * also carries the regime object and lists of dish, developed-menu detail and meal-time exchange
 * rows that refer to the menu. ToString emits the five scalar fields pipe-terminated after the
 * base text.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_MenuDto : AbstractDto
    {

        public int iCveMenu { get; set; }
        public int iConsecutivo { get; set; }
        public string cDescripcion { get; set; }
        /// <summary>
        /// A short key paired with the Pca_CatRegimenAlimenticioDto navigation property; this class
        /// neither fills that object nor keeps the two in step.
        /// </summary>
        public short iCveCatRegimenAlimenticio { get; set; }
        public bool bEliminado { get; set; }
        //Foraneas
        public Pca_CatRegimenAlimenticioDto Pca_CatRegimenAlimenticioDto { get; set; }
        public List<Pca_MenuPlatilloDesarrolladoDto> Lista_Pca_MenuPlatilloDesarrollado { get; set; }
        public List<Pca_MinutaDesarrollada_DetalleDto> Lista_Pca_MinutaDesarrollada_DetalleDto { get; set; }
        public List<Pca_IntercambioTiempoAlimentacionDto> Lista_Pca_IntercambioTiempoAlimentacionDto { get; set; }

        public Pca_MenuDto()
        {
        }

        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            // Menu 3, number 1, "Dieta blanda", regime 2, not deleted gives "3|1|Dieta
            // blanda|2|False|" after the base text.
            cadena = cadena + this.iCveMenu.ToString() + "|";
            cadena = cadena + this.iConsecutivo.ToString() + "|";
            cadena = cadena + this.cDescripcion + "|";
            cadena = cadena + this.iCveCatRegimenAlimenticio.ToString() + "|";
            cadena = cadena + this.bEliminado.ToString() + "|";
            return cadena;
        }
    }
}
