/*
 * Stores one person's language record: a record key, the sCurp string, a language key, a study
 * centre, four Int16 levels for speaking, writing, comprehension and reading, and a status.
 * Private fields start at 0 or an empty string and are exposed through plain get/set properties; a
 * full-value constructor and a copy constructor fill them. ToString serializes all nine values
 * pipe-terminated, and StartNullDto switches the study centre from empty to null.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonalIdiomasDto : AbstractDto
    {
        /// <summary>
        /// The initializers give 0 and "", so a default instance prints "0||0||0|0|0|0|0|" after
        /// the base text, with no null segments.
        /// </summary>
        private int icvePersonalIdiomas = 0;
        private string scurp = "";
        private Int16 sicveIdioma = 0;
        private string scentroEstudios = "";
        private Int16 sihablado = 0;
        private Int16 siescrito = 0;
        private Int16 sicomprension = 0;
        private Int16 silectura = 0;
        private Int16 siestatus = 0;

        public PersonalIdiomasDto(){
        }

        /// <summary>
        /// Takes short arguments for the Int16 fields, so callers holding int values must cast, and
        /// only -32768 to 32767 can be passed.
        /// </summary>
        public PersonalIdiomasDto(int icvePersonalIdiomas, string scurp, short sicveIdioma, string scentroEstudios, short sihablado, short siescrito, short sicomprension, short silectura, short siestatus){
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
        /// Copies each field straight from the other instance's private fields. All fields are
        /// value types or immutable strings, so later changes to either object do not reach the
        /// other. A null argument throws NullReferenceException at the first read.
        /// </summary>
        public PersonalIdiomasDto(PersonalIdiomasDto dto) {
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
        /// <summary>
        /// Each property only reads or writes its backing field, with no validation or range check.
        /// </summary>
        public int iCvePersonalIdiomas {
            get {
                return this.icvePersonalIdiomas;
            }
            set {
                this.icvePersonalIdiomas = value;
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
        public Int16 siCveIdioma {
            get {
                return this.sicveIdioma;
            }
            set {
                this.sicveIdioma = value;
            }
        }
        public string sCentroEstudios {
            get {
                return this.scentroEstudios;
            }
            set {
                this.scentroEstudios = value;
            }
        }
        public Int16 siHablado {
            get {
                return this.sihablado;
            }
            set {
                this.sihablado = value;
            }
        }
        public Int16 siEscrito {
            get {
                return this.siescrito;
            }
            set {
                this.siescrito = value;
            }
        }
        public Int16 siComprension {
            get {
                return this.sicomprension;
            }
            set {
                this.sicomprension = value;
            }
        }
        public Int16 siLectura {
            get {
                return this.silectura;
            }
            set {
                this.silectura = value;
            }
        }
        public Int16 siEstatus {
            get {
                return this.siestatus;
            }
            set {
                this.siestatus = value;
            }
        }
        /// <summary>
        /// Mixes field and property reads, which return the same values because each property just
        /// returns its field.
        /// </summary>
        public override string ToString()
        {
            string gi = "";
            gi += base.ToString();
            gi = gi + this.icvePersonalIdiomas.ToString() + "|" ;
            gi = gi + this.sCurp + "|" ;
            gi = gi + this.siCveIdioma.ToString() + "|" ;
            gi = gi + this.sCentroEstudios + "|" ;
            gi = gi + this.siHablado.ToString() + "|" ;
            gi = gi + this.siEscrito.ToString() + "|" ;
            gi = gi + this.siComprension.ToString() + "|" ;
            gi = gi + this.siLectura.ToString() + "|" ;
            gi = gi + this.siEstatus.ToString() + "|" ;
            return gi;
        }

        /// <summary>
        /// Overrides the base hook to make sCentroEstudios null instead of "". ToString still
        /// writes an empty segment for it, since concatenating null gives "".
        /// </summary>
        public override void StartNullDto()
        {
            sCentroEstudios = null;
        }
    }
}
