/*
 * Extends IndicadorPersonalDto with fifteen more values: eleven strings, a nullable short
 * category, a nullable day and two nullable integer counters. The copy constructor first hands the
 * source to the base copy constructor and then copies this level's fields. ToString writes these
 * values after the base text, and StartNullDto nulls fields of this level before calling the base.
 */
namespace BELDETOR.Dto.Personal
{
    using BELDETOR.Dto;
    using System;
    

    public class IndicadorPersonalExtendedDto : IndicadorPersonalDto
    {
        private string smesConsulta = "";
        private string scveTurno = "";
        private string sdescTurno = "";
        /// <summary>
        /// Starts at 0, not null; the nullable short lets StartNullDto mark it as missing.
        /// </summary>
        private short? sicveCategoria = new short?(0);
        private string sdescCategoria = "";
        private string scveNumeroSala = "";
        private string sdescSala = "";
        private string snombreCompleto = "";
        /// <summary>
        /// default(DateTime) equals DateTime.MinValue, so a new instance holds a value and ToString
        /// prints that minimum date rather than an empty slot.
        /// </summary>
        private DateTime? ddia = new DateTime?(default(DateTime));
        private string stipoAsistencia = "";
        private string scurp = "";
        private string shoraEntrada = "";
        /// <summary>
        /// Both counters start at 0 through the implicit int to int? conversion.
        /// </summary>
        private int? isecEntrada = 0;
        private string shoraSalida = "";
        private int? isecSalida = 0;

        public IndicadorPersonalExtendedDto() { }

        /// <summary>
        /// base(dto) copies the inherited state first, so this body handles only the fifteen fields
        /// declared at this level.
        /// </summary>
        public IndicadorPersonalExtendedDto(IndicadorPersonalExtendedDto dto) : base(dto)
        {
            this.smesConsulta = dto.smesConsulta;
            this.scveTurno = dto.scveTurno;
            this.sdescTurno = dto.sdescTurno;
            this.sicveCategoria = dto.sicveCategoria;
            this.sdescCategoria = dto.sdescCategoria;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.sdescSala = dto.sdescSala;
            this.snombreCompleto = dto.snombreCompleto;
            this.ddia = dto.ddia;
            this.stipoAsistencia = dto.stipoAsistencia;
            this.scurp = dto.scurp;
            this.shoraEntrada = dto.shoraEntrada;
            this.isecEntrada = dto.isecEntrada;
            this.shoraSalida = dto.shoraSalida;
            this.isecSalida = dto.isecSalida;
        }

        public string sMesConsulta
        {
            get { return this.smesConsulta; }
            set { this.smesConsulta = value; }
        }

        public string sCveTurno
        {
            get { return this.scveTurno; }
            set { this.scveTurno = value; }
        }

        public string sDescTurno
        {
            get { return this.sdescTurno; }
            set { this.sdescTurno = value; }
        }

        public short? siCveCategoria
        {
            get { return this.sicveCategoria; }
            set { this.sicveCategoria = value; }
        }

        public string sDescCategoria
        {
            get { return this.sdescCategoria; }
            set { this.sdescCategoria = value; }
        }

        public string sCveNumeroSala
        {
            get { return this.scveNumeroSala; }
            set { this.scveNumeroSala = value; }
        }

        public string sDescSala
        {
            get { return this.sdescSala; }
            set { this.sdescSala = value; }
        }

        public string sNombreCompleto
        {
            get { return this.snombreCompleto; }
            set { this.snombreCompleto = value; }
        }

        public DateTime? dDia
        {
            get { return this.ddia; }
            set { this.ddia = value; }
        }

        public string sTipoAsistencia
        {
            get { return this.stipoAsistencia; }
            set { this.stipoAsistencia = value; }
        }

        public string sCurp
        {
            get { return this.scurp; }
            set { this.scurp = value; }
        }

        public string sHoraEntrada
        {
            get { return this.shoraEntrada; }
            set { this.shoraEntrada = value; }
        }

        public string sHoraSalida
        {
            get { return this.shoraSalida; }
            set { this.shoraSalida = value; }
        }

        public int? iSecEntrada
        {
            get { return this.isecEntrada; }
            set { this.isecEntrada = value; }
        }

        public int? iSecSalida
        {
            get { return this.isecSalida; }
            set { this.isecSalida = value; }
        }

        /// <summary>
        /// Writes the base text, then the fifteen values here with a trailing pipe each; the order
        /// differs from the declarations because both hour strings come before both counters.
        /// </summary>
        public override string ToString()
        {
            string str = "";
            str += base.ToString();
            str = str + this.sMesConsulta + "|";
            str = str + this.sCveTurno + "|";
            str = str + this.sDescTurno + "|";
            // Nullable<short>.ToString returns an empty string when there is no value, so a
            // cleared category prints as "|", and 4 prints as "4|".
            str = str + this.siCveCategoria.ToString() + "|";
            str = str + this.sDescCategoria + "|";
            str = str + this.sCveNumeroSala + "|";
            str = str + this.sDescSala + "|";
            str = str + this.sNombreCompleto + "|";
            // Prints the short date only, in the current culture. A null dDia prints as "|",
            // as after StartNullDto.
            str = str + (this.dDia.HasValue ? this.dDia.Value.ToShortDateString() : "") + "|";
            str = str + this.sTipoAsistencia + "|";
            str = str + this.sCurp + "|";
            str = str + this.sHoraEntrada + "|";
            str = str + this.sHoraSalida + "|";
            // The counters print the same way: 0 gives "0|" and null gives "|".
            str = str + this.iSecEntrada.ToString() + "|";
            str = str + this.iSecSalida.ToString() + "|";
            return str;
        }

        /// <summary>
        /// Sets the fields from sMesConsulta through sCurp to null, then lets the base clear its
        /// own state; sHoraEntrada, sHoraSalida and both counters are not touched here.
        /// </summary>
        public override void StartNullDto()
        {
            this.sMesConsulta = null;
            this.sCveTurno = null;
            this.sDescTurno = null;
            this.siCveCategoria = null;
            this.sDescCategoria = null;
            this.sCveNumeroSala = null;
            this.sDescSala = null;
            this.sNombreCompleto = null;
            this.dDia = null;
            this.sTipoAsistencia = null;
            this.sCurp = null;

            base.StartNullDto();
        }
    }
}
