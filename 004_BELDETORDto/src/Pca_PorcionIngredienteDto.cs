/*
 * Records how much of one ingredient goes into one developed dish, with a deletion flag and links
 * to the ingredient and dish objects. ToString prints the key, amount, ingredient key, dish key
 * and flag, pipe-terminated.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_PorcionIngredienteDto : AbstractDto
    {
        public int iCvePorcionIngrediente { get; set; }
        /// <summary>
        /// A decimal amount; the class stores no unit next to it.
        /// </summary>
        public decimal dCantidad { get; set; }
        public int iCveIngrediente { get; set; }
        public int iCvePlatilloDesarrollado { get; set; }
        public bool bEliminado { get; set; }
        //Foraneas
        public Pca_IngredienteDto Pca_IngredienteDto { get; set; }
        public Pca_PlatilloDesarrolladoDto Pca_PlatilloDesarrolladoDto { get; set; }
        /// <summary>
        /// A list of this same type inside each portion; it starts null.
        /// </summary>
        public List<Pca_PorcionIngredienteDto> Lista_Pca_PorcionIngredienteDto { get; set; }

        public Pca_PorcionIngredienteDto()
        {
        }

        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena = cadena + this.iCvePorcionIngrediente.ToString() + "|";
            cadena = cadena + this.dCantidad.ToString() + "|";
            cadena = cadena + this.iCveIngrediente.ToString() + "|";
            cadena = cadena + this.iCvePlatilloDesarrollado.ToString() + "|";
            cadena = cadena + this.bEliminado.ToString() + "|";
            return cadena;
        }
    }
}
