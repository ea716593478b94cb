/*
 * Holds a person's entry record: month and year as strings, a short folio, the sCurp string, an
 * optional entry date and an optional send flag. Plain properties wrap the backing fields, which a
 * value constructor or a copy constructor fills. ToString prints the fields pipe-terminated with
 * the date as a short date, and StartNullDto clears the two nullable values.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonalIngresoDto : AbstractDto
    {
        private string smes = "";
        private Int16 sifolio = 0;
        private string sanio = "";
        private string scurp = "";
        /// <summary>
        /// Starts with a value, DateTime.MinValue, not null. Until StartNullDto or the setter
        /// stores null, ToString prints that minimum date.
        /// </summary>
        private DateTime? dfechaIngreso = default(DateTime);
        /// <summary>
        /// Also starts as false, not null.
        /// </summary>
        private Boolean? benviar = false;

        public PersonalIngresoDto(){
        }

        /// <summary>
        /// The date and flag parameters are non-nullable, so this constructor always leaves both
        /// optional fields holding values.
        /// </summary>
        public PersonalIngresoDto(string smes, short sifolio, string sanio, string scurp, DateTime dfechaIngreso, bool benviar){
            this.smes = smes;
            this.sifolio = sifolio;
            this.sanio = sanio;
            this.scurp = scurp;
            this.dfechaIngreso = dfechaIngreso;
            this.benviar = benviar;
}
        /// <summary>
        /// Every field is a value, a nullable value or a string, so the copy shares no changeable
        /// state with the source.
        /// </summary>
        public PersonalIngresoDto(PersonalIngresoDto dto) {
this.smes = dto.smes;
this.sifolio = dto.sifolio;
this.sanio = dto.sanio;
this.scurp = dto.scurp;
this.dfechaIngreso = dto.dfechaIngreso;
this.benviar = dto.benviar;
}
        public string sMes {
            get {
                return this.smes;
            }
            set {
                this.smes = value;
            }
        }
        public Int16 siFolio {
            get {
                return this.sifolio;
            }
            set {
                this.sifolio = value;
            }
        }
        public string sAnio {
            get {
                return this.sanio;
            }
            set {
                this.sanio = value;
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
        public DateTime? dFechaIngreso {
            get {
                return this.dfechaIngreso;
            }
            set {
                this.dfechaIngreso = value;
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
            gi = gi + this.sMes + "|" ;
            gi = gi + this.siFolio.ToString() + "|" ;
            gi = gi + this.sAnio + "|" ;
            gi = gi + this.sCurp + "|" ;
            // Short date text depends on the current culture. A null date becomes an empty
            // segment, as in "...|X||False|" for sCurp X and flag false.
            gi = gi + (this.dFechaIngreso.HasValue ? this.dFechaIngreso.Value.ToShortDateString() : "") + "|" ;
            gi = gi + this.bEnviar.ToString() + "|" ;
            return gi;
        }

        /// <summary>
        /// After this call both values are null, so the last two segments of ToString are empty,
        /// giving "X|||" after sCurp X.
        /// </summary>
        public override void StartNullDto()
        {
            dFechaIngreso = null;
            bEnviar = null;
        }
    }
}
