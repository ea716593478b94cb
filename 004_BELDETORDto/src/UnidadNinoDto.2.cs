/*
 * Pairs a child's CURP with a delegation and unit number, using empty, value and copy
 * constructors, plain accessors and pipe-terminated text output after the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    public class UnidadNinoDto :AbstractDto
    {
        private System.String scurpNino="";
        private System.String scveDelegacion="";
        private System.String scveNumeroUnidad="";

        public UnidadNinoDto()
        {
        }

        /// <summary>
        /// Takes the CURP first, then delegation, then unit number; all three are strings, so a
        /// misordered call still compiles.
        /// </summary>
        public UnidadNinoDto(
            System.String scurpNino,
            System.String scveDelegacion,
            System.String scveNumeroUnidad)
        {
            this.scurpNino = scurpNino;
            this.scveDelegacion = scveDelegacion;
            this.scveNumeroUnidad = scveNumeroUnidad;
        }

        public UnidadNinoDto(UnidadNinoDto dto)
        {
            this.scurpNino = dto.scurpNino;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
        }

        public System.String sCURPNino
        {
            set { scurpNino = value; }
            get { return scurpNino; }
        }

        public System.String sCveDelegacion
        {
            set { scveDelegacion = value; }
            get { return scveDelegacion; }
        }

        public System.String sCveNumeroUnidad
        {
            set { scveNumeroUnidad = value; }
            get { return scveNumeroUnidad; }
        }

        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            sText += sCURPNino + '|';
            // These two lines read the private fields rather than the properties; since the
            // getters just return the fields, the output is the same, e.g. "ABCD|09|12|".
            sText += scveDelegacion + '|';
            sText += scveNumeroUnidad + '|';
            return sText;
        }

    }
}
