/*
 * A catalog entry with a key and a description, plus a list of fruit entries. The list stays null
 * until assigned, and ToString prints only the key and description after the base text.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatAsignacionAguaPlatillo : AbstractDto
    {
        #region Properties
        public int iCveAsignacionAguaPlatillo { get; set; }
        public string cDescripcion { get; set; }
        #endregion

        #region Propiedades
        public List<Pca_CatFrutasDto> Lista_Pca_CatFrutasDto { get; set; }
        #endregion

        #region Constructores
        public Pca_CatAsignacionAguaPlatillo()
        {
        }
        #endregion

        #region Metodos
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += iCveAsignacionAguaPlatillo.ToString() + "|";
            salida += cDescripcion + "|";
            return salida;
        }
        #endregion
    }
}
