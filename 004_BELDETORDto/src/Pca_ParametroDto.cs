/*
 * Holds a parameter row: key, two dates, two per-cycle and per-period menu counts, and a
 * description. ToString writes these in declaration order, pipe-delimited, after the AbstractDto
 * text.
 */
using System;

namespace BELDETOR.Dto
{
    public class Pca_ParametroDto : AbstractDto
    {
        #region "Atributos Generados"

        public int iCveParametro { get; set; }
        /// <summary>
        /// Both dates default to DateTime.MinValue until assigned.
        /// </summary>
        public DateTime dPlaneacion { get; set; }
        public DateTime dPrimeraMinuta { get; set; }
        /// <summary>
        /// Plain ints with no range check, so zero or negative counts are stored as given.
        /// </summary>
        public int iMinutasPorCiclo { get; set; }
        public int iMinutasPorPeriodo { get; set; }
        public string cDescripcion { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_ParametroDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// For example, key 1 with counts 20 and 5 writes "1|", the two dates, then "20|5|" and the
        /// description.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveParametro.ToString() + "|";
            resul += this.dPlaneacion.ToString() + "|";
            resul += this.dPrimeraMinuta.ToString() + "|";
            resul += this.iMinutasPorCiclo.ToString() + "|";
            resul += this.iMinutasPorPeriodo.ToString() + "|";
            resul += this.cDescripcion + "|";
            return resul;
        }
    }
}
