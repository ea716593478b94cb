/*
 * A menu repetition period with a short key and a description, plus a list of diet regimes that
 * stays null until assigned. ToString prints the key and description after the base text.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_PeriodoRepeticionMenu : AbstractDto
    {
        #region Properties
        public Int16 iCvePeriodoRepeticionMenu { get; set; }
        public string cDescripcion { get; set; }
        #endregion

        #region Propiedades
        public List<Pca_CatRegimenAlimenticioDto> Lista_Pca_CatRegimenAlimenticioDto { get; set; }
        #endregion

        #region Constructores
        public Pca_PeriodoRepeticionMenu()
        {
        }
        #endregion

        #region Metodos
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += iCvePeriodoRepeticionMenu.ToString() + "|";
            salida += cDescripcion + "|";
            return salida;
        }
        #endregion
    }
}
