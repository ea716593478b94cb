/*
 * Holds a period number, month, year, value string and description, all starting at 0 or empty.
 * There is no base class and no copy constructor, so instances are built empty and filled through
 * the setters.
 */
using System;

namespace BELDETOR.Dto.WebServices
{
    public class PeriodoVigenteDto
    {
        public PeriodoVigenteDto()
        {

        }

        private int iperiodo = 0;
        private int imes = 0;
        private int ianio = 0;
        private String svalor = "";
        private String sdescripcion = "";

        public int iPeriodo
        {
            get { return iperiodo; }
            set { this.iperiodo = value; }
        }

        public int iMes
        {
            get { return imes; }
            set { this.imes = value; }
        }

        public int iAnio
        {
            get { return ianio; }
            set { this.ianio = value; }
        }

        public String sValor
        {
            get { return svalor; }
            set { this.svalor = value; }
        }

        public String sDescripcion
        {
            get { return sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Unlike the other classes shown, no base text comes first, and a fresh instance prints
        /// "0|0|0|||" because both strings start empty.
        /// </summary>
        public override string ToString()
        {
            String asResultado = "";
            asResultado += iPeriodo + "|";
            asResultado += iMes + "|";
            asResultado += iAnio + "|";
            asResultado += sValor + "|";
            asResultado += sDescripcion + "|";

            return asResultado;
        }

    }

}
