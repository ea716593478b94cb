/*
 * Stores one language entry for a person identified by CURP: a record key, a language key, a study
 * centre, four skill levels (speaking, writing, comprehension, reading) and a status. The
 * nine-value constructor fills everything, the copy constructor duplicates another instance, and
 * ToString writes the values pipe-separated after the base text. StartNullDto clears only the
 * language key, the centre and the four skill levels.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonalIdiomasDto : AbstractDto
    {
        /// <summary>
        /// The record key and the status are not nullable, so they keep a number even after
        /// StartNullDto.
        /// </summary>
        private int icvePersonalIdiomas = 0;
        private String scurp = "";
        private Int16? sicveIdioma = 0;
        private String scentroEstudios = "";
        /// <summary>
        /// The four skill fields start at 0; because they are nullable they can also hold null,
        /// which ToString prints as nothing.
        /// </summary>
        private Int16? sihablado = 0;
        private Int16? siescrito = 0;
        private Int16? sicomprension = 0;
        private Int16? silectura = 0;
        private Int16 siestatus = 0;

        public PersonalIdiomasDto()
        {
        }

        /// <summary>
        /// Unlike most constructors in these DTOs, this one accepts the language key and skill
        /// levels as nullable, so a caller's null values are stored as given.
        /// </summary>
        public PersonalIdiomasDto(
            Int32 icvePersonalIdiomas,
            String scurp,
            Int16? sicveIdioma,
            String scentroEstudios,
            Int16? sihablado,
            Int16? siescrito,
            Int16? sicomprension,
            Int16? silectura,
            Int16 siestatus)
        {
            this.icvePersonalIdiomas = icvePersonalIdiomas;
            this.scurp = scurp;
            this.sicveIdioma = sicveIdioma;
            this.scentroEstudios = scentroEstudios;
            this.sihablado = sihablado;
            this.siescrito = siescrito;
            this.sicomprension = sicomprension;
            this.silectura = silectura;
            this.siestatus = siestatus;
        }

        /// <summary>
        /// A null argument throws NullReferenceException on the first field read.
        /// </summary>
        public PersonalIdiomasDto(PersonalIdiomasDto dto)
        {
            this.icvePersonalIdiomas = dto.icvePersonalIdiomas;
            this.scurp = dto.scurp;
            this.sicveIdioma = dto.sicveIdioma;
            this.scentroEstudios = dto.scentroEstudios;
            this.sihablado = dto.sihablado;
            this.siescrito = dto.siescrito;
            this.sicomprension = dto.sicomprension;
            this.silectura = dto.silectura;
            this.siestatus = dto.siestatus;
        }

        public Int32 iCvePersonalIdiomas
        {
            get { return icvePersonalIdiomas; }
            set { icvePersonalIdiomas = value; }
        }

        public String sCurp
        {
            get { return scurp; }
            set { scurp = value; }
        }

        public Int16? siCveIdioma
        {
            get { return sicveIdioma; }
            set { sicveIdioma = value; }
        }

        public String sCentroEstudios
        {
            get { return scentroEstudios; }
            set { scentroEstudios = value; }
        }

        public Int16? siHablado
        {
            get { return sihablado; }
            set { sihablado = value; }
        }

        public Int16? siEscrito
        {
            get { return siescrito; }
            set { siescrito = value; }
        }

        public Int16? siComprension
        {
            get { return sicomprension; }
            set { sicomprension = value; }
        }

        public Int16? siLectura
        {
            get { return silectura; }
            set { silectura = value; }
        }

        public Int16 siEstatus
        {
            get { return siestatus; }
            set { siestatus = value; }
        }

        public override String ToString()
        {
            String cadena = "";

            cadena += base.ToString();
            // Reads the field rather than the property; the value is the same because the property
            // only returns the field.
            cadena += this.icvePersonalIdiomas + "|";
            cadena += this.sCurp + "|";
            cadena += this.siCveIdioma + "|";
            cadena += this.sCentroEstudios + "|";
            cadena += this.siHablado + "|";
            cadena += this.siEscrito + "|";
            cadena += this.siComprension + "|";
            cadena += this.siLectura + "|";
            cadena += this.siEstatus + "|";

            return cadena;
        }

        /// <summary>
        /// The record key, CURP and status are left untouched, so a DTO cleared this way still
        /// carries them. siEstatus is a non-nullable Int16 and could not take null anyway.
        /// </summary>
        public override void StartNullDto()
        {
            this.siCveIdioma = null;
            this.sCentroEstudios = null;
            this.siHablado = null;
            this.siEscrito = null;
            this.siComprension = null;
            this.siLectura = null;
        }
    }
}
