/*
 * Carries one report row as a room key string and an integer count. It renders the row as
 * pipe-terminated text after the base class's text. New instances start with an empty key and
 * zero.
 */
using System;


namespace BELDETOR.Dto
{
    public class ConsTotalPoblaReporteDto : AbstractDto
    {
        #region Campos DB
        private String scveNumeroSala = "";
        private int iexp1 = 0;
        #endregion

        #region Constructores

        public ConsTotalPoblaReporteDto()
            : base()
        { 
        }

        public ConsTotalPoblaReporteDto(String scveNumeroSala, int iexp1)
        {
            this.scveNumeroSala = scveNumeroSala;
            this.iexp1 = iexp1;
        }

        /// <summary>
        /// Copies straight from the source's private fields, so a null dto throws
        /// NullReferenceException on the first read.
        /// </summary>
        public ConsTotalPoblaReporteDto(ConsTotalPoblaReporteDto dto)
        {
            scveNumeroSala = dto.scveNumeroSala;
            iexp1 = dto.iexp1;
        }
        #endregion

        #region Encapsulamiento
        public String sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }

        public int iExp1
        {
            get { return iexp1; }
            set { iexp1 = value; }
        }
        #endregion

        /// <summary>
        /// Each value ends with a pipe, so a key of "A1" and a count of 5 add "A1|5|" after the
        /// base text. A null key adds just "|".
        /// </summary>
        public override string ToString()
        {
            String sSalida = "";
            sSalida += base.ToString();
            sSalida = sSalida + sCveNumeroSala + "|";
            sSalida = sSalida + iExp1 + "|";
            return sSalida;
        }

    }
}
