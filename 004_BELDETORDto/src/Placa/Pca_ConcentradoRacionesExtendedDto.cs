/*
 * Adds a count of generated minutas, the first and last minuta numbers and their dates to the
 * inherited tbl_Pca_ConcentradoRacionesDto. It declares no copy constructor, ToString or
 * StartNullDto of its own.
 */
using System;

namespace BELDETOR.Dto.Placa
{
    public class Pca_ConcentradoRacionesExtendedDto : tbl_Pca_ConcentradoRacionesDto
    {
        /// <summary>
        /// These are plain int and DateTime, not nullable: unset numbers read 0 and unset dates
        /// read DateTime.MinValue. Nothing checks that the first minuta comes before the last.
        /// </summary>
        private int iminutasGeneradas;
        private int inumeroPrimeraMinuta;
        private int inumeroUltimaMinuta;
        private DateTime dfechaPrimeraMinuta;
        private DateTime dfechaUltimaMinuta;

        public int iMinutasGeneradas
        {
            get { return iminutasGeneradas; }
            set { iminutasGeneradas = value; }
        }

        public int iNumeroPrimeraMinuta
        {
            get { return inumeroPrimeraMinuta; }
            set { inumeroPrimeraMinuta = value; }
        }

        public int iNumeroUltimaMinuta
        {
            get { return inumeroUltimaMinuta; }
            set { inumeroUltimaMinuta = value; }
        }

        public DateTime dFechaPrimeraMinuta
        {
            get { return dfechaPrimeraMinuta; }
            set { dfechaPrimeraMinuta = value; }
        }

        public DateTime dFechaUltimaMinuta
        {
            get { return dfechaUltimaMinuta; }
            set { dfechaUltimaMinuta = value; }
        }

        public Pca_ConcentradoRacionesExtendedDto()
        {

        }
    }
}
