/*
 * Links a CURP string to an sCvePersonaAutorizada key and an sParentesco string in a mutable
 * subclass of AbstractDto. It is built empty, from values or by copying, and is written out as
 * pipe-delimited text.
 */
namespace BELDETOR.Dto
{    public class NinoResponsableDto : AbstractDto {
        #region Atributos
        private string scurpNino="";
            private string scvePersonaAutorizada="";
            private string sparentesco="";
        #endregion
        #region Contructores
        public NinoResponsableDto() {
        }

        /// <summary>
        /// The arguments go in the same order that ToString prints them: CURP, person key, then
        /// sParentesco. All three are strings, so a swapped call still compiles.
        /// </summary>
        public NinoResponsableDto(string scurpNino, string scvePersonaAutorizada, string sparentesco) {
            this.scurpNino = scurpNino;
            this.scvePersonaAutorizada = scvePersonaAutorizada;
            this.sparentesco = sparentesco;
        }

        public NinoResponsableDto(NinoResponsableDto dto) {
            this.scurpNino = dto.scurpNino;
            this.scvePersonaAutorizada = dto.scvePersonaAutorizada;
            this.sparentesco = dto.sparentesco;
        }
        #endregion
        #region Propiedades
        public string sCURPNino {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }
        }
        public string sCvePersonaAutorizada {
            get { return this.scvePersonaAutorizada; }
            set { this.scvePersonaAutorizada = value; }
        }
        public string sParentesco {
            get { return this.sparentesco; }
            set { this.sparentesco = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// CURP "C", key "7" and sParentesco "P" give the base text plus "C|7|P|"; an empty field
        /// leaves two adjacent pipes.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sCURPNino + "|";
            cla = cla + this.sCvePersonaAutorizada + "|";
            cla = cla + this.sParentesco + "|";
            return cla;
        }
		#endregion
    }
}
