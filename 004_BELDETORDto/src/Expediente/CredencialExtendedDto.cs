/*
 * Extends CredencialDto with twenty-two flat values shown for a credential: the Asegurado's names
 * and CURP, the authorized person's key and NSS, the child's names, the guarderia and director
 * names, and the status, folio, sala, turno, enrollment date, hour, a total and a responsible
 * person's name. The copy constructor lets the base copy its part and then copies every added
 * field. ToString appends them after the base text, each ending in "|". StartNullDto sets each
 * added field to null and then passes the same request to the base class.
 */
namespace BELDETOR.Dto.Expediente {
    using System;
    
    
    /// <summary>
    /// The extended data transfer object which models the Credencial table.
    /// </summary>
    public class CredencialExtendedDto : CredencialDto {
        
        /// <summary>
        /// Every string field starts as an empty string, so getters return "" rather than null
        /// until StartNullDto runs or a caller assigns null.
        /// </summary>
        private string scvePersonaAutorizada = "";
        private string sapellidoPaternoAsegurado = "";
        private string sapellidoMaternoAsegurado = "";
        private string snombreAsegurado = "";
        private string scurpAsegurado = "";
        private string scveEsquema = "";
        private string snombreGuarderia = "";
        private string snombreDirectora = "";
        private string sapellidoPaternoNino = "";
        private string sapellidoMaternoNino = "";
        private string snombreNino = "";
        private string sparentesco = "";
        private string sdescEstatus = "";
        /// <summary>
        /// snssCvePersonaAutorizada and snss are separate fields. They are copied, printed and
        /// cleared independently, so setting one never changes the other.
        /// </summary>
        private string snssCvePersonaAutorizada = "";
        private string snss = "";
        private string sfolio = "";
        private string sdescSala = "";
        private string sdescTurno = "";
        /// <summary>
        /// Declared nullable so that StartNullDto can clear it. Until then it holds the moment the
        /// object was constructed, not a value read from anywhere.
        /// </summary>
        private Nullable<System.DateTime> dfechaInscripcion = System.DateTime.Now;
        /// <summary>
        /// The hour is kept as a plain string, so nothing checks its format when it is assigned or
        /// copied.
        /// </summary>
        private string shora = "";
        /// <summary>
        /// Also nullable: it starts at 0, and StartNullDto leaves it null.
        /// </summary>
        private Nullable<int> itotalES = 0;
        private string snombreResponsable = "";
        /// <summary>
        /// Initializes a new CredencialExtendedDto object.
        /// </summary>
        public CredencialExtendedDto() {
        }
        
        /// <summary>
        /// Initializes a new CredencialExtendedDto object as a deep copy of the specified dto.
        /// </summary>
        /// <param name="dto">CredencialExtendedDto value.</param>
        public CredencialExtendedDto(CredencialExtendedDto dto):base(dto) {
            // Each assignment is independent, so their order does not matter. Strings are
            // immutable and the two nullable fields are value types, so after this the copy shares
            // no mutable state with dto for the added fields.
            scvePersonaAutorizada = dto.scvePersonaAutorizada;
            sapellidoPaternoAsegurado = dto.sapellidoPaternoAsegurado;
            sapellidoMaternoAsegurado = dto.sapellidoMaternoAsegurado;
            snombreAsegurado = dto.snombreAsegurado;
            scurpAsegurado = dto.scurpAsegurado;
            scveEsquema = dto.scveEsquema;
            snombreGuarderia = dto.snombreGuarderia;
            snombreDirectora = dto.snombreDirectora;
            sapellidoPaternoNino = dto.sapellidoPaternoNino;
            sapellidoMaternoNino = dto.sapellidoMaternoNino;
            snombreNino = dto.snombreNino;
            sparentesco = dto.sparentesco;
            sdescEstatus = dto.sdescEstatus;
            snssCvePersonaAutorizada = dto.snssCvePersonaAutorizada;
            snss = dto.snss;
            sfolio = dto.sfolio;
            sdescSala = dto.sdescSala;
            sdescTurno = dto.sdescTurno;
            dfechaInscripcion = dto.dfechaInscripcion;
            shora = dto.shora;
            itotalES = dto.itotalES;
            snombreResponsable = dto.snombreResponsable;
        }

        /// <summary>
        /// ToString and StartNullDto use the field snombreResponsable directly rather than this
        /// property, so any logic added to this getter or setter would be bypassed by both methods.
        /// </summary>
        public string sNombreResponsable 
        {
            get { return snombreResponsable; }
            set { snombreResponsable = value; }
        }
        /// <summary>
        /// Gets or sets the value of the sCvePersonaAutorizada property.
        /// </summary>
        public string sCvePersonaAutorizada {
            get {
                return this.scvePersonaAutorizada;
            }
            set {
                this.scvePersonaAutorizada = value;
            }
        }

        public string sApellidoPaternoAsegurado {
            get {
                return this.sapellidoPaternoAsegurado;
            }
            set {
                this.sapellidoPaternoAsegurado = value;
            }
        }

        public string sApellidoMaternoAsegurado {
            get {
                return this.sapellidoMaternoAsegurado;
            }
            set {
                this.sapellidoMaternoAsegurado = value;
            }
        }

        public string sNombreAsegurado {
            get {
                return this.snombreAsegurado;
            }
            set {
                this.snombreAsegurado = value;
            }
        }

        /// <summary>
        /// Stores whatever string is given. No length or format check is applied to the CURP here.
        /// </summary>
        public string sCURPAsegurado {
            get {
                return this.scurpAsegurado;
            }
            set {
                this.scurpAsegurado = value;
            }
        }

        public string sCveEsquema {
            get {
                return this.scveEsquema;
            }
            set {
                this.scveEsquema = value;
            }
        }

        public string sNombreGuarderia {
            get {
                return this.snombreGuarderia;
            }
            set {
                this.snombreGuarderia = value;
            }
        }

        public string sNombreDirectora {
            get {
                return this.snombreDirectora;
            }
            set {
                this.snombreDirectora = value;
            }
        }

        public string sApellidoPaternoNino {
            get {
                return this.sapellidoPaternoNino;
            }
            set {
                this.sapellidoPaternoNino = value;
            }
        }

        public string sApellidoMaternoNino {
            get {
                return this.sapellidoMaternoNino;
            }
            set {
                this.sapellidoMaternoNino = value;
            }
        }

        public string sNombreNino {
            get {
                return this.snombreNino;
            }
            set {
                this.snombreNino = value;
            }
        }

        public string sParentesco {
            get {
                return this.sparentesco;
            }
            set {
                this.sparentesco = value;
            }
        }

        /// <summary>
        /// Holds a status description as text; no status key is stored in this class.
        /// </summary>
        public string sDescEstatus {
            get {
                return this.sdescEstatus;
            }
            set {
                this.sdescEstatus = value;
            }
        }

        public string sNSSCvePersonaAutorizada {
            get {
                return this.snssCvePersonaAutorizada;
            }
            set {
                this.snssCvePersonaAutorizada = value;
            }
        }

        public string sNSS {
            get {
                return this.snss;
            }
            set {
                this.snss = value;
            }
        }

        /// <summary>
        /// The folio is stored as given and is copied and printed unchanged.
        /// </summary>
        public string sFolio {
            get {
                return this.sfolio;
            }
            set {
                this.sfolio = value;
            }
        }

        public string sDescSala {
            get {
                return this.sdescSala;
            }
            set {
                this.sdescSala = value;
            }
        }

        public string sDescTurno {
            get {
                return this.sdescTurno;
            }
            set {
                this.sdescTurno = value;
            }
        }

        /// <summary>
        /// After StartNullDto this property returns null, so callers must check HasValue before
        /// reading Value.
        /// </summary>
        public Nullable<System.DateTime> dFechaInscripcion {
            get {
                return this.dfechaInscripcion;
            }
            set {
                this.dfechaInscripcion = value;
            }
        }

        public string sHora {
            get {
                return this.shora;
            }
            set {
                this.shora = value;
            }
        }

        /// <summary>
        /// After StartNullDto this reads null, and reading Value without checking HasValue throws
        /// InvalidOperationException.
        /// </summary>
        public Nullable<int> iTotalES {
            get {
                return this.itotalES;
            }
            set {
                this.itotalES = value;
            }
        }

        /// <summary>
        /// Exactly twenty-two "|" separators follow the base text whatever the values are. Null
        /// strings and null nullable values are written as nothing, so after StartNullDto the
        /// output ends in twenty-two consecutive pipes.
        /// </summary>
        public override String ToString()
        {
            string strWhere = "";
            strWhere += base.ToString();
            strWhere += this.sCvePersonaAutorizada + "|";
            strWhere += this.sApellidoPaternoAsegurado + "|";
            strWhere += this.sApellidoMaternoAsegurado + "|";
            strWhere += this.sNombreAsegurado + "|";
            strWhere += this.sCURPAsegurado + "|";
            strWhere += this.sCveEsquema + "|";
            strWhere += this.sNombreGuarderia + "|";
            strWhere += this.sNombreDirectora + "|";
            strWhere += this.sApellidoPaternoNino + "|";
            strWhere += this.sApellidoMaternoNino + "|";
            strWhere += this.sNombreNino + "|";
            strWhere += this.sParentesco + "|";
            strWhere += this.sDescEstatus + "|";
            strWhere += this.sNSSCvePersonaAutorizada + "|";
            strWhere += this.sNSS + "|";
            strWhere += this.sFolio + "|";
            strWhere += this.sDescSala + "|";
            strWhere += this.sDescTurno + "|";
            // A date that has a value is formatted with the current culture, so its text varies
            // with regional settings. A null date adds nothing before the "|".
            strWhere += this.dFechaInscripcion + "|";
            strWhere += this.sHora + "|";
            strWhere += this.iTotalES + "|";
            strWhere += this.snombreResponsable + "|";
            return strWhere;
        }

        /// <summary>
        /// Clears through the properties, except the responsible name, which is cleared on its
        /// field. The added fields are nulled first and the base call comes last.
        /// </summary>
        public override void StartNullDto()
        {
            sCvePersonaAutorizada=null;
            sApellidoPaternoAsegurado=null;
            sApellidoMaternoAsegurado=null;
            sNombreAsegurado=null;
            sCURPAsegurado=null;
            sCveEsquema=null;
            sNombreGuarderia = null;
            sNombreDirectora= null;
            sApellidoPaternoNino= null;
            sApellidoMaternoNino= null;
            sNombreNino= null;
            sParentesco= null;
            sDescEstatus= null;
            sNSSCvePersonaAutorizada= null;
            sNSS= null;
            sFolio= null;
            sDescSala= null;
            sDescTurno= null;
            dFechaInscripcion= null;
            sHora= null;
            iTotalES = null;
            snombreResponsable = null;
            // This method itself touches only the added fields, so the inherited fields are reset
            // only through this base call.
            base.StartNullDto();
        }
    }
}
