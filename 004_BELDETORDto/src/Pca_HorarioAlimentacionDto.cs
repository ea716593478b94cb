/*
 * A meal-schedule entry: diet-regime and meal-time keys, service and cutoff times held as strings,
 * a deleted flag and a calorie range. It also holds references to its regime and meal time and
 * lists of census lines, menu dishes, minute lines and exchanges, all null until assigned. No
 * check keeps iKilocaloriasMinimo at or below iKilocaloriasMaximo.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_HorarioAlimentacionDto : AbstractDto
    {

        #region Properties
        public int iCveHorarioAlimentacion { get; set; }
        public Int16 iCveCatRegimenAlimenticio { get; set; }
        public Int16 iCveCatTiempoAlimentacion { get; set; }
        /// <summary>
        /// The times are plain strings; nothing here parses or validates their format.
        /// </summary>
        public string cHoraServicio { get; set; }
        public bool bEliminado { get; set; }
        public string cHoraCorte { get; set; }

        public int iKilocaloriasMinimo { get; set; }
        public int iKilocaloriasMaximo { get; set; }
        #endregion

        #region Propiedades
        public Pca_CatRegimenAlimenticioDto Pca_CatRegimenAlimenticioDto { get; set; }
        public Pca_CatTiempoAlimentacionDto Pca_CatTiempoAlimentacionDto { get; set; }
        public List<Pca_Censo_DetalleDto> Lista_Pca_Censo_Detalle { get; set; }
        public List<Pca_MenuPlatilloDesarrolladoDto> Lista_Pca_MenuPlatilloDesarrollado { get; set; }
        public List<Pca_MinutaDesarrollada_DetalleDto> Lista_Pca_MinutaDesarrollada_DetalleDto { get; set; }
        public List<Pca_IntercambioTiempoAlimentacionDto> Lista_Pca_IntercambioTiempoAlimentacionDto { get; set; }
        #endregion

        #region Constructores
        public Pca_HorarioAlimentacionDto()
        {
        }
        #endregion

        #region Metodos
        public override String ToString()
        {
            String salida = "";
            // Starts with the base text plus '|', then eight fields, each ending in '|'. For
            // example, a minimum of 1200 and a maximum of 1500 end the string with '1200|1500|'.
            salida = base.ToString() + "|";
            salida += iCveHorarioAlimentacion.ToString() + "|";
            salida += iCveCatRegimenAlimenticio.ToString() + "|";
            salida += iCveCatTiempoAlimentacion.ToString() + "|";
            salida += cHoraServicio + "|";
            salida += bEliminado.ToString() + "|";
            salida += cHoraCorte + "|";
            salida += iKilocaloriasMinimo.ToString() + "|";
            salida += iKilocaloriasMaximo.ToString() + "|";
            return salida;
        }

        #endregion
    }
}
