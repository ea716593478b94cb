/*
 * Carries one row of a final population report, a total paired with a room key and a gender value,
 * on top of AbstractDto. Values arrive through the three-argument constructor, the copy
 * constructor or the setters. ToString appends them after the base text as pipe-terminated fields.
 */
using System;
using BELDETOR.Dto;

namespace BELDETOR.Dto
{
    public class ConPoblaFinalReporteDto : AbstractDto
    {
        #region Atributos

        private int itotal = 0;
        private String scveNumeroSala = "";
        private String sgenero = "";

        #endregion

        #region Constructor
        public ConPoblaFinalReporteDto()
        { }

        public ConPoblaFinalReporteDto(int itotal, String scveNumeroSala, String sgenero)
        {
            this.itotal = itotal;
            this.scveNumeroSala = scveNumeroSala;
            this.sgenero = sgenero;
        }

        /// <summary>
        /// Copies the three fields one by one. A null dto throws NullReferenceException on the
        /// first read.
        /// </summary>
        public ConPoblaFinalReporteDto(ConPoblaFinalReporteDto dto)
        {
            itotal = dto.itotal;
            scveNumeroSala = dto.scveNumeroSala;
            sgenero = dto.sgenero;
        }
        #endregion

        #region Propiedades

        public int iTotal
        {
            get
            {
                return itotal;
            }
            set
            {
                itotal = value;
            }
        }

        public String sCveNumeroSala
        {
            get
            {
                return scveNumeroSala;
            }
            set
            {
                scveNumeroSala = value;
            }
        }

        public String sGenero
        {
            get
            {
                return sgenero;
            }
            set
            {
                sgenero = value;
            }
        }
        #endregion

        //Metodos

        public override string ToString()
        {
            string srespuesta = "";

            srespuesta += base.ToString();
            // Every value is followed by a pipe, so a freshly built instance yields the base text
            // and then "0|||".
            srespuesta += this.iTotal + "|";
            srespuesta += this.sCveNumeroSala + "|";
            srespuesta += this.sGenero + "|";

            return srespuesta;
        }
    }
}
