/*
 * Links a person, by sCurp, to a room number for a period between a start date and an end date,
 * with a consecutive key and an optional send flag. Private fields with plain property wrappers
 * are set through a value constructor, a copy constructor or the setters. ToString writes the
 * fields pipe-terminated, with dates as short dates.
 */
using System;
namespace BELDETOR.Dto
{
    public class PersonalSalaDto : AbstractDto
    {
        private int iconsecutivo = 0;
        private string scurp = "";
        private string scveNumeroSala = "";
        /// <summary>
        /// Both dates are non-nullable and default to DateTime.MinValue, so an unset period prints
        /// that minimum date, not an empty segment.
        /// </summary>
        private DateTime dfechaIncio = default(DateTime);
        private DateTime dfechaFin = default(DateTime);
        /// <summary>
        /// Nullable but initialized to false; it becomes null only if a caller assigns null through
        /// bEnviar.
        /// </summary>
        private Boolean? benviar = false;

        public PersonalSalaDto(){
        }

        /// <summary>
        /// Receives a non-nullable bool, so an instance built here always has a send flag value.
        /// </summary>
        public PersonalSalaDto(int iconsecutivo, string scurp, string scveNumeroSala, DateTime dfechaIncio, DateTime dfechaFin, bool benviar){
            this.iconsecutivo = iconsecutivo;
            this.scurp = scurp;
            this.scveNumeroSala = scveNumeroSala;
            this.dfechaIncio = dfechaIncio;
            this.dfechaFin = dfechaFin;
            this.benviar = benviar;
        }

        /// <summary>
        /// Copies value fields and string references; strings are immutable, so the two objects
        /// share no changeable state.
        /// </summary>
        public PersonalSalaDto(PersonalSalaDto dto){
            this.iconsecutivo = dto.iconsecutivo;
            this.scurp = dto.scurp;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.dfechaIncio = dto.dfechaIncio;
            this.dfechaFin = dto.dfechaFin;
            this.benviar = dto.benviar;
        }

        public int iConsecutivo {
            get {
                return this.iconsecutivo;
            }
            set {
                this.iconsecutivo = value;
            }
        }
        public string sCurp {
            get {
                return this.scurp;
            }
            set {
                this.scurp = value;
            }
        }
        public string sCveNumeroSala {
            get {
                return this.scveNumeroSala;
            }
            set {
                this.scveNumeroSala = value;
            }
        }
        public DateTime dFechaIncio {
            get {
                return this.dfechaIncio;
            }
            set {
                this.dfechaIncio = value;
            }
        }
        public DateTime dFechaFin {
            get {
                return this.dfechaFin;
            }
            set {
                this.dfechaFin = value;
            }
        }
        public Boolean? bEnviar {
            get {
                return this.benviar;
            }
            set {
                this.benviar = value;
            }
        }
        public override string ToString()
        {
            string gi = "";
            gi += base.ToString();
            gi = gi + this.iConsecutivo.ToString() + "|"; 
            gi = gi + this.sCurp + "|"; 
            gi = gi + this.sCveNumeroSala + "|"; 
            // ToShortDateString follows the current culture, so the same period can print as
            // day/month or month/day, and the time part is dropped from the text.
            gi = gi + this.dFechaIncio.ToShortDateString() + "|"; 
            gi = gi + this.dFechaFin.ToShortDateString() + "|"; 
            // A null flag prints as an empty segment; true and false print as "True" and "False".
            gi = gi + this.bEnviar.ToString() + "|"; 
            return gi;
        }

    }
}
