/*
 * Holds eight string keys, a registration date and a nullable send flag. It has parameterless,
 * positional and copy constructors that fill different subsets of these fields. ToString writes
 * eight of the ten values after the base text as segments that each end in "|".
 */
using System;

namespace BELDETOR.Dto
{
    public class SalaNinoDto : AbstractDto
    {
        private string scurpNino = "";
        private string scveTurno = "";
        private string smesIngreso = "";
        private string scveNumeroSala = "";
        private string scveNumeroUnidad = "";
        private string scveDelegacion = "";
        private string scveLocalidad = "";
        private string scveEsquema = "";
        /// <summary>
        /// The default reads the clock each time an instance is built, so two DTOs made by the
        /// parameterless constructor can hold different dates. benviar starts as false, not null.
        /// </summary>
        private DateTime dfechaRegistro = DateTime.Now;
        private bool? benviar = false;

        public SalaNinoDto()
        {

        }

        /// <summary>
        /// scveLocalidad and scveEsquema are not parameters, so they keep their "" defaults.
        /// benviar is taken as a plain bool, so this constructor never leaves it null. String
        /// arguments are stored as given, null included.
        /// </summary>
        public SalaNinoDto(string scurpNino, string scveTurno, string smesIngreso,
            string scveNumeroSala, string scveNumeroUnidad, string scveDelegacion,
            DateTime dfechaRegistro, bool benviar)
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
        /// Unlike the positional constructor, this one copies all ten fields, locality and schema
        /// included. A null dto throws NullReferenceException.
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
        public string sCURPNino { get { return scurpNino; } set { scurpNino = value; } }
        public string sCveTurno { get { return scveTurno; } set { scveTurno = value; } }
        public string sMesIngreso { get { return smesIngreso; } set { smesIngreso = value; } }
        public string sCveNumeroSala { get { return scveNumeroSala; } set { scveNumeroSala = value; } }
        public string sCveNumeroUnidad { get { return scveNumeroUnidad; } set { scveNumeroUnidad = value; } }
        public string sCveDelegacion { get { return scveDelegacion; } set { scveDelegacion = value; } }
        public string sCveLocalidad { get { return scveLocalidad; } set { scveLocalidad = value; } }
        public string sCveEsquema { get { return scveEsquema; } set { scveEsquema = value; } }
        public DateTime dFechaRegistro { get { return dfechaRegistro; } set { dfechaRegistro = value; } }
        public bool? bEnviar { get { return benviar; } set { benviar = value; } }
        /// <summary>
        /// sCveLocalidad and sCveEsquema are not written, so two DTOs that differ only there print
        /// the same text. A null string prints as an empty segment. A null bEnviar also prints as
        /// an empty segment, because Nullable&lt;bool&gt;.ToString returns "" when it has no value:
        /// true gives "True|" and null gives "|".
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena += sCURPNino + "|";
            cadena += sCveTurno + "|";
            cadena += sMesIngreso + "|";
            cadena += sCveNumeroSala + "|";
            cadena += sCveNumeroUnidad + "|";
            cadena += sCveDelegacion + "|";
            cadena += dFechaRegistro.ToString() + "|";
            cadena += bEnviar.ToString() + "|";
            return cadena;
        }
    }
}
