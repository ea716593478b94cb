/*
 * Describes a room by its room, unit, delegation, locality and schema keys plus a capacity count.
 * Any value left unset keeps its default of "" or 0. The copy constructor copies all six fields,
 * and ToString writes four of them after the base text.
 */
using System;

namespace BELDETOR.Dto
{
    public class SalaDto : AbstractDto
    {
        private String scveNumeroSala = "";
        private String scveNumeroUnidad = "";
        private String scveDelegacion = "";
        private String scveLocalidad = "";
        private String scveEsquema = "";
        private Int32 icapacidad = 0;

        public SalaDto() { }

        /// <summary>
        /// Sets only four values. The locality and schema keys stay "", so callers that need them
        /// must assign the properties afterwards.
        /// </summary>
        public SalaDto(String scveNumeroSala, String scveNumeroUnidad, String scveDelegacion, Int32 icapacidad)
        {
            this.scveNumeroSala = scveNumeroSala;
            this.scveNumeroUnidad = scveNumeroUnidad;
            this.scveDelegacion = scveDelegacion;
            this.icapacidad = icapacidad;
        }

        /// <summary>
        /// Copies all six fields, including locality and schema, which the four-argument
        /// constructor does not set.
        /// </summary>
        public SalaDto(SalaDto dto)
        {
            this.scveNumeroSala = dto.scveNumeroSala;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveLocalidad = dto.scveLocalidad;
            this.scveEsquema = dto.scveEsquema;
            this.icapacidad = dto.icapacidad;
        }

        public String sCveNumeroSala
        {
            get { return this.scveNumeroSala; }
            set { this.scveNumeroSala = value; }
        }

        public String sCveNumeroUnidad
        {
            get { return this.scveNumeroUnidad; }
            set { this.scveNumeroUnidad = value; }
        }

        public String sCveLocalidad
        {
            get { return this.scveLocalidad; }
            set { this.scveLocalidad = value; }
        }

        public String sCveEsquema
        {
            get { return this.scveEsquema; }
            set { this.scveEsquema = value; }
        }

        public String sCveDelegacion
        {
            get { return this.scveDelegacion; }
            set { this.scveDelegacion = value; }
        }

        public Int32 iCapacidad
        {
            get { return this.icapacidad; }
            set { this.icapacidad = value; }
        }

        /// <summary>
        /// Only the room, unit, delegation and capacity values are written, in that order. The
        /// locality and schema keys never appear in this text, so two rooms that differ only in
        /// those keys produce the same text after the base part.
        /// </summary>
        public override string ToString()
        {
            String dtoString = "";
            dtoString += base.ToString();
            dtoString += sCveNumeroSala + "|";
            dtoString += sCveNumeroUnidad + "|";
            dtoString += sCveDelegacion + "|";
            dtoString += iCapacidad + "|";

            return dtoString;
        }
    }
}
