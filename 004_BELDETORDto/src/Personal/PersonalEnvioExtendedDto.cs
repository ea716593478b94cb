/*
 * Extends PersonalDto with attendance data for one day: month queried, room of the day, full name,
 * date, attendance type, and entry and exit consecutives with their times. The copy constructor,
 * ToString and StartNullDto each chain to PersonalDto, so the personal fields and these nine extra
 * fields travel together. ToString emits the PersonalDto line first and then these nine values,
 * each closed by "|".
 */
using System;

namespace BELDETOR.Dto.Personal
{
    public class PersonalEnvioExtendedDto : PersonalDto
    {
        private String smesConsulta  = "";  //Mes de consulta      
        private String scveNumeroSalaDia = "";    //Número de la sala del dia      
        private String snombreCompleto = "";    //Nombre completo      
        /// <summary>
        /// new DateTime() is DateTime.MinValue, and the nullable still has a value. ToString
        /// therefore prints that minimum date until dDia is assigned or StartNullDto sets it to
        /// null.
        /// </summary>
        private DateTime? ddia = new DateTime(); //Dia      
        private String stipoAsistencia = "";  //Tipo de asistencia      
        private Int32? iconsecutivoEntrada = 0;   //Consecutivo de entrada       
        private String shoraEntrada = "";     //Hora de entrada      
        private Int32? iconsecutivoSalida = 0;    //Consecutivo de salida       
        private String shoraSalida = "";      //Hora de salida 

        /// <summary>
        /// Constructor vacio 
        /// </summary>
        public PersonalEnvioExtendedDto()
            : base()
        {
        }

        /// <summary>
        /// base(dto) copies the PersonalDto part first. The body then copies the nine extension
        /// fields, which are strings, nullable ints and a nullable DateTime, so the copy shares no
        /// mutable state with dto.
        /// </summary>
        public PersonalEnvioExtendedDto(PersonalEnvioExtendedDto dto):
            base(dto)
        {
            this.smesConsulta = dto.smesConsulta;
            this.scveNumeroSalaDia = dto.scveNumeroSalaDia;
            this.snombreCompleto = dto.snombreCompleto;
            this.ddia = dto.ddia;
            this.stipoAsistencia = dto.stipoAsistencia;
            this.iconsecutivoEntrada = dto.iconsecutivoEntrada;
            this.shoraEntrada = dto.shoraEntrada;
            this.iconsecutivoSalida = dto.iconsecutivoSalida;
            this.shoraSalida = dto.shoraSalida;
        }

        public String sMesConsulta
        {
            set { smesConsulta = value; }
            get { return smesConsulta; }
        }

        public String sCveNumeroSalaDia
        {
            set { scveNumeroSalaDia = value; }
            get { return scveNumeroSalaDia; }
        }

        public String sNombreCompleto
        {
            set { snombreCompleto = value; }
            get { return snombreCompleto; }
        }

        public DateTime? dDia
        {
            set { ddia = value; }
            get { return ddia; }
        }

        public String sTipoAsistencia
        {
            set { stipoAsistencia = value; }
            get { return stipoAsistencia; }
        }

        public Int32? iConsecutivoEntrada
        {
            set { iconsecutivoEntrada = value; }
            get { return iconsecutivoEntrada; }
        }

        public String sHoraEntrada
        {
            set { shoraEntrada = value; }
            get { return shoraEntrada; }
        }

        public Int32? iConsecutivoSalida
        {
            set { iconsecutivoSalida = value; }
            get { return iconsecutivoSalida; }
        }

        public String sHoraSalida
        {
            set { shoraSalida = value; }
            get { return shoraSalida; }
        }

        public override string ToString()
        {
            String Trama = "";
            Trama += base.ToString();            
            Trama += sMesConsulta + "|";
            Trama += sCveNumeroSalaDia + "|";
            Trama += sNombreCompleto + "|";
            // ToShortDateString follows the current culture, so the same date can print
            // differently on machines with different regional settings. A null dDia leaves an
            // empty slot before the pipe.
            Trama += (dDia.HasValue ? dDia.Value.ToShortDateString() : "") + "|";
            Trama += sTipoAsistencia + "|";
            // Nullable ToString returns an empty string when there is no value. A null consecutive
            // yields just "|", while the default 0 yields "0|".
            Trama += iConsecutivoEntrada.ToString() + "|";
            Trama += sHoraEntrada + "|";
            Trama += iConsecutivoSalida.ToString() + "|";
            Trama += sHoraSalida + "|";
            return Trama;
        }

        /// <summary>
        /// Clears the nine extension fields first, then calls base.StartNullDto to clear the
        /// PersonalDto part as that method defines.
        /// </summary>
        public override void StartNullDto()
        {
            sMesConsulta = null;
            sCveNumeroSalaDia = null;
            sNombreCompleto = null;
            dDia = null;
            sTipoAsistencia = null;
            iConsecutivoEntrada = null;
            sHoraEntrada = null;
            iConsecutivoSalida = null;
            sHoraSalida = null;
            base.StartNullDto();
        }

    }
}
