/*
 * Holds ten values (eight strings, a DateTime and a nullable bool), and SalaNinoExtendedDto builds
 * on this class and starts its ToString output with this one's. The positional constructor takes
 * eight of the values and the copy constructor all ten. Apart from copying, sCveLocalidad and
 * sCveEsquema can only be set through their properties, and ToString never writes them.
 */
using System;

namespace BELDETOR.Dto
{
    public class SalaNinoDto : AbstractDto
    {
        private String scurpNino = "";
        private String scveTurno = "";
        private String smesIngreso = "";
        private String scveNumeroSala = "";
        private String scveNumeroUnidad = "";
        private String scveDelegacion = "";
        private String scveLocalidad = "";
        private String scveEsquema = "";
        /// <summary>
        /// Defaults to DateTime.Now in local time at construction; the positional constructor
        /// replaces it.
        /// </summary>
        private DateTime dfechaRegistro = DateTime.Now;
        /// <summary>
        /// Nullable but starts false. The positional constructor takes a plain bool, so a null only
        /// arrives through bEnviar.
        /// </summary>
        private bool? benviar = false;

        public SalaNinoDto() { }

        /// <summary>
        /// sCveLocalidad and sCveEsquema have no parameter here and stay "".
        /// </summary>
        public SalaNinoDto(String scurpNino, String scveTurno, String smesIngreso, String scveNumeroSala, String scveNumeroUnidad, String scveDelegacion, DateTime dfechaRegistro, bool benviar)
        {
            this.scurpNino = scurpNino;
            this.scveTurno = scveTurno;
            this.smesIngreso = smesIngreso;
            this.scveNumeroSala = scveNumeroSala;
            this.scveNumeroUnidad = scveNumeroUnidad;
            this.scveDelegacion = scveDelegacion;
            this.dfechaRegistro = dfechaRegistro;
            this.benviar = benviar;
        }

        /// <summary>
        /// Copies all ten fields, including the two the positional constructor skips. A null dto
        /// throws NullReferenceException.
        /// </summary>
        public SalaNinoDto(SalaNinoDto dto)
        {
            this.scurpNino = dto.scurpNino;
            this.scveTurno = dto.scveTurno;
            this.smesIngreso = dto.smesIngreso;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveLocalidad = dto.scveLocalidad;
            this.scveEsquema = dto.scveEsquema;
            this.dfechaRegistro = dto.dfechaRegistro;
            this.benviar = dto.benviar;
        }

        public String sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }

        public String sCveTurno
        {
            get { return scveTurno; }
            set { scveTurno = value; }
        }

        public String sMesIngreso
        {
            get { return smesIngreso; }
            set { smesIngreso = value; }
        }

        public String sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }

        public String sCveNumeroUnidad
        {
            get { return scveNumeroUnidad; }
            set { scveNumeroUnidad = value; }
        }

        public String sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        public String sCveLocalidad
        {
            get { return scveLocalidad; }
            set { scveLocalidad = value; }
        }

        public String sCveEsquema
        {
            get { return scveEsquema; }
            set { scveEsquema = value; }
        }

        public DateTime dFechaRegistro
        {
            get { return dfechaRegistro; }
            set { dfechaRegistro = value; }
        }

        public bool? bEnviar
        {
            get { return benviar; }
            set { benviar = value; }
        }

        /// <summary>
        /// Writes eight values. For example, "C", "T", "1", "S", "U", "D" and a null bEnviar give
        /// the base text plus "C|T|1|S|U|D|", then the culture-formatted date with its "|", and a
        /// final "|".
        /// </summary>
        public override string ToString()
        {
            String cadena = "";

            cadena += base.ToString();
            cadena += this.sCURPNino + "|";
            cadena += this.sCveTurno + "|";
            cadena += this.sMesIngreso + "|";
            cadena += this.sCveNumeroSala + "|";
            cadena += this.sCveNumeroUnidad + "|";
            cadena += this.sCveDelegacion + "|";
            cadena += this.dFechaRegistro + "|";
            cadena += this.bEnviar + "|";
            return cadena;
        }
    }
}
