/*
 * Links a menu, a developed dish and a meal schedule under its own key, with a deleted flag,
 * references to the three linked objects and a list of minute lines. ToString writes only the keys
 * and the flag after the base text.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_MenuPlatilloDesarrolladoDto : AbstractDto
    {

        #region Properties
        public int iCveMenuPlatilloDesarrollado { get; set; }
        public int iCveMenu { get; set; }
        public int iCvePlatilloDesarrollado { get; set; }
        public int iCveHorarioAlimentacion { get; set; }
        public bool bEliminado { get; set; }
        #endregion

        #region Propiedades
        public Pca_MenuDto Pca_MenuDto { get; set; }
        public Pca_PlatilloDesarrolladoDto Pca_PlatilloDesarrolladoDto { get; set; }
        public Pca_HorarioAlimentacionDto Pca_HorarioAlimentacionDto { get; set; }
        public List<Pca_MinutaDesarrollada_DetalleDto> Lista_Pca_MinutaDesarrollada_DetalleDto { get; set; }
        #endregion

        #region Constructores
        public Pca_MenuPlatilloDesarrolladoDto()
        {
        }
        #endregion

        #region Metodos
        /// <summary>
        /// For example, keys 1, 2, 3 and 4 with bEliminado false give the base text followed by
        /// '1|2|3|4|False|'.
        /// </summary>
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += iCveMenuPlatilloDesarrollado.ToString() + "|";
            salida += iCveMenu.ToString() + "|";
            salida += iCvePlatilloDesarrollado.ToString() + "|";
            salida += iCveHorarioAlimentacion.ToString() + "|";
            salida += bEliminado.ToString() + "|";
            return salida;
        }

        #endregion
    }
}
