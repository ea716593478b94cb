/*
 * Defines a developed dish as a catalog dish under a dietary regime. It carries a deletion flag,
 * the related dish and regime objects, and lists of the ingredient portions and menu-dish rows
 * that use it. ToString renders its four scalar fields.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_PlatilloDesarrolladoDto : AbstractDto
    {
        public int iCvePlatilloDesarrollado { get; set; }
        public int iCveCatPlatillo { get; set; }
        public short iCveCatRegimenAlimenticio { get; set; }
        public bool bEliminado { get; set; }
        //Foraneas
        public Pca_CatPlatilloDto Pca_CatPlatilloDto { get; set; }
        public Pca_CatRegimenAlimenticioDto Pca_CatRegimenAlimenticioDto { get; set; }
        public List<Pca_PorcionIngredienteDto> Lista_Pca_PorcionIngredienteDto { get; set; }
        public List<Pca_MenuPlatilloDesarrolladoDto> Lista_Pca_MenuPlatilloDesarrollado { get; set; }

        public Pca_PlatilloDesarrolladoDto()
        {
        }

        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            // Dish row 5 for catalog dish 3 and regime 2, not deleted, yields the base text
            // followed by "5|3|2|False|".
            cadena = cadena + this.iCvePlatilloDesarrollado.ToString() + "|";
            cadena = cadena + this.iCveCatPlatillo.ToString() + "|";
            cadena = cadena + this.iCveCatRegimenAlimenticio.ToString() + "|";
            cadena = cadena + this.bEliminado.ToString() + "|";
            return cadena;
        }
    }
}
