/*
 * Holds a purchase-order header: key, location keys, preparation and supply dates, a supply-option
 * key, a closed flag and a send flag. It also has a reference to the supply option and lists of
 * linked menus and detail lines. ToString writes the scalar fields only.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_OrdenCompraDto : AbstractDto
    {
        #region "Atributos Generados"

        public int iCveOrdenCompra { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        /// <summary>
        /// Both dates are non-nullable and default to DateTime.MinValue. Nothing here checks that
        /// dFechaSurtido falls on or after dFechaElaboracion.
        /// </summary>
        public DateTime dFechaElaboracion { get; set; }
        public DateTime dFechaSurtido { get; set; }
        public int iCveOpcionSurtido { get; set; }
        public bool bOrdenCerrada { get; set; }
        public bool bEnviar { get; set; }


        /// <summary>
        /// This reference and both lists are null until assigned, because the constructor sets
        /// nothing.
        /// </summary>
        public Pca_OpcionSurtidoDto Pca_OpcionSurtidoDto { get; set; }

        public List<Pca_MinutaDesarrolladaDto> Lista_Pca_MinutaDesarrolladaDto { get; set; }

        public List<Pca_OrdenCompra_DetalleDto> Lista_Pca_OrdenCompra_DetalleDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_OrdenCompraDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// Dates print in the current culture. For example, an unset order begins with "0|" and
        /// ends with "False|False|" after the base text.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveOrdenCompra.ToString() + "|";
            resul += this.CveNumeroUnidad + "|";
            resul += this.CveDelegacion + "|";
            resul += this.CveEsquema + "|";
            resul += this.CveLocalidad + "|";
            resul += this.dFechaElaboracion.ToString() + "|";
            resul += this.dFechaSurtido.ToString() + "|";
            resul += this.iCveOpcionSurtido.ToString() + "|";
            resul += this.bOrdenCerrada.ToString() + "|";
            resul += this.bEnviar.ToString() + "|";
            return resul;
        }
    }
}
