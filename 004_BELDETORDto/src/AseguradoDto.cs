/*
 * Holds one record of personal, address, coded-classification, date, flag and photo fields as 31
 * private backing fields, each exposed through a property that stores and returns it without
 * checks. An instance can be built three ways: the parameterless constructor keeps the field
 * defaults, the full constructor sets every field, and the copy constructor copies every field
 * from another instance. ToString turns the whole record into one pipe-separated line, and
 * StartNullDto, an override from AbstractDto, sets every field to null. The class holds no other
 * state and needs no particular order of calls.
 */
using System;

namespace BELDETOR.Dto{
    public class AseguradoDto:AbstractDto {

        /// <summary>
        /// String fields start as empty strings rather than null, so a default-constructed object
        /// yields "" for them until StartNullDto or a setter sets null.
        /// </summary>
        private String sapellidoPaterno = "";
        private String snSS = "";
        private String sapellidoMaterno = "";
        private String snombre = "";
        private String scalle = "";
        private String snumeroExterior = "";
        private String snumeroInterior = "";
        private String scolonia = "";
        private String scodigoPostal = "";
        private String scURP = "";
        private String stelefono = "";
        private String sgenero = "";
        /// <summary>
        /// Field initializers run per instance before any constructor body, so this takes the local
        /// clock time at construction; the full and copy constructors then overwrite it.
        /// </summary>
        private DateTime? dfechaBajaSINDO = DateTime.Now;
        /// <summary>
        /// No initializer here, so this field, iestatusSINDO and btfoto start as null even though
        /// the other nullable value fields start with 0, false or the current time.
        /// </summary>
        private Boolean? bpuedeDarBaja;
        private String sadscripcion = "";
        private String scorreoElectronico = "";
        private String scveEstadoCivil = "";
        private String scveUnidadMedica = "";
        private String scveParentesco = "";
        private String scveDelegacion = "";
        /// <summary>
        /// The four Int16? codes start at 0, not null, so an untouched object reports 0 and can't
        /// be told apart from a code that was set to 0.
        /// </summary>
        private Int16? sicveEstatus = 0;
        private Int16? sicveMovimiento = 0;
        private Int16? sicveMunicipio = 0;
        private Int16? sicveEntidadFederativa = 0;
        private Boolean? bverificarDerecho = false;
        private Boolean? badaptacion = false;
        private DateTime? dfechaUltimaVerificacion = DateTime.Now;
        private Int32? iestatusSINDO;
        private byte[] btfoto;
        private Boolean? bbecario = false;
        private Boolean? benviar = false;
        
        /// <summary>
        /// Leaves every field at its initializer value: empty strings, zero codes, false flags, the
        /// current time in both dates, and null in the three fields that have no initializer.
        /// </summary>
        public AseguradoDto(){
        }
        
        /// <summary>
        /// Parameters for the value fields are non-nullable, so this constructor can never leave
        /// them null; only StartNullDto or the setters can. String and foto arguments are stored as
        /// passed, null included.
        /// </summary>
        public AseguradoDto (String apellidoPaterno, String NSS, String apellidoMaterno, String nombre, String calle, String numeroExterior,
            String numeroInterior, String colonia, String codigoPostal, String CURP, String telefono, String genero,
            DateTime fechaBajaSINDO, Boolean puedeDarBaja, String adscripcion, String correoElectronico, String cveEstadoCivil,
            String cveUnidadMedica, String cveParentesco, String cveDelegacion, Int16 cveEstatus, Int16 cveMovimiento,
            Int16 cveMunicipio, Int16 cveEntidadFederativa, Boolean verificarDerecho, Boolean adaptacion,
            DateTime fechaUltimaVerificacion, Int32 estatusSINDO, byte[] foto, Boolean becario, Boolean benviar) 
        {
            // Most assignments go through the property setters, which only store the value, so the
            // result matches a direct field write.
            this.sApellidoPaterno = apellidoPaterno;
            this.sNSS = NSS;
            this.sApellidoMaterno = apellidoMaterno;
            this.sNombre = nombre;
            this.sCalle = calle;
            this.sNumeroExterior = numeroExterior;
            this.sNumeroInterior = numeroInterior;
            this.sColonia = colonia;
            this.sCodigoPostal = codigoPostal;
            this.sCURP = CURP;
            this.sTelefono = telefono;
            this.sGenero = genero;
            this.dFechaBajaSINDO = fechaBajaSINDO;
            this.bPuedeDarBaja = puedeDarBaja;
            this.sAdscripcion = adscripcion;
            this.sCorreoElectronico = correoElectronico;
            this.sCveEstadoCivil = cveEstadoCivil;
            this.sCveUnidadMedica = cveUnidadMedica;
            this.sCveParentesco = cveParentesco;
            this.sCveDelegacion = cveDelegacion;
            this.siCveEstatus = cveEstatus;
            this.siCveMovimiento = cveMovimiento;
            this.siCveMunicipio = cveMunicipio;
            this.siCveEntidadFederativa = cveEntidadFederativa;
            this.bVerificarDerecho = verificarDerecho;
            this.bAdaptacion = adaptacion;
            this.dFechaUltimaVerificacion = fechaUltimaVerificacion;
            this.iEstatusSINDO = estatusSINDO;
            this.btFoto = foto;
            // Writes the bbecario field directly instead of the bBecario property; since the
            // setter only stores the value, the effect is the same.
            this.bbecario = becario;
            // The parameter named benviar shadows the field of the same name, so the this
            // qualifier is what makes the left side the field.
            this.benviar = benviar;
        }

        /// <summary>
        /// Copies every field from dto; a null dto throws NullReferenceException at the first read,
        /// before anything is assigned.
        /// </summary>
        public AseguradoDto(AseguradoDto dto) {
            this.sApellidoPaterno = dto.sApellidoPaterno;
            this.sNSS = dto.sNSS;
            this.sApellidoMaterno = dto.sApellidoMaterno;
            this.sNombre = dto.sNombre;
            this.sCalle = dto.sCalle;
            this.sNumeroExterior = dto.sNumeroExterior;
			this.sNumeroInterior = dto.sNumeroInterior;
			this.sColonia = dto.sColonia;
            this.sCodigoPostal = dto.sCodigoPostal;
            this.sCURP = dto.sCURP;
            this.sTelefono = dto.sTelefono;
            this.sGenero = dto.sGenero;
            this.dFechaBajaSINDO = dto.dFechaBajaSINDO;
            this.bPuedeDarBaja = dto.bPuedeDarBaja;
            this.sAdscripcion = dto.sAdscripcion;
            this.sCorreoElectronico = dto.sCorreoElectronico;
            this.sCveEstadoCivil = dto.sCveEstadoCivil;
            this.sCveUnidadMedica = dto.sCveUnidadMedica;
            this.sCveParentesco = dto.sCveParentesco;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.siCveEstatus = dto.siCveEstatus;
            this.siCveMovimiento = dto.siCveMovimiento;
            this.siCveMunicipio = dto.siCveMunicipio;
            this.siCveEntidadFederativa = dto.siCveEntidadFederativa;
            this.bVerificarDerecho = dto.bVerificarDerecho;
            this.bAdaptacion = dto.bAdaptacion;
            this.dFechaUltimaVerificacion = dto.dFechaUltimaVerificacion;
            this.iEstatusSINDO = dto.iEstatusSINDO;
            // Arrays are reference types, so the copy and the source share one byte array, and
            // changing its contents through either object shows in both.
            this.btFoto = dto.btFoto;
            // C# lets a class read private fields of another instance of the same class, so
            // bbecario and benviar are read straight from dto.
            this.bbecario = dto.bbecario;
            this.benviar = dto.benviar;
        }
        
        /// <summary>
        /// Like every property here, this setter has no validation; any string, null included, is
        /// stored and returned unchanged.
        /// </summary>
        public String sApellidoPaterno {
            get { return this.sapellidoPaterno; }
            set { this.sapellidoPaterno = value; }
        }
        
        public String sNSS {
            get { return this.snSS; }
            set { this.snSS = value; }
        }
        
        public String sApellidoMaterno {
            get { return this.sapellidoMaterno; }
            set { this.sapellidoMaterno = value; }
        }
        
        public String sNombre {
            get { return this.snombre; }
            set { this.snombre = value; }
        }
        
        public String sCalle {
            get { return this.scalle; }
            set { this.scalle = value; }
        }
        
        public String sNumeroExterior {
            get { return this.snumeroExterior; }
            set { this.snumeroExterior = value; }
        }
        
        public String sNumeroInterior {
            get { return this.snumeroInterior; }
            set { this.snumeroInterior = value; }
        }
        
        public String sColonia {
            get { return this.scolonia; }
            set { this.scolonia = value; }
        }
        
        public String sCodigoPostal {
            get { return this.scodigoPostal; }
            set { this.scodigoPostal = value; }
        }
        
        public String sCURP {
            get { return this.scURP; }
            set { this.scURP = value; }
        }
        
        public String sTelefono {
            get { return this.stelefono; }
            set { this.stelefono = value; }
        }
        
        public String sGenero {
            get { return this.sgenero; }
            set { this.sgenero = value; }
        }
        
        public DateTime? dFechaBajaSINDO {
            get { return this.dfechaBajaSINDO; }
            set { this.dfechaBajaSINDO = value; }
        }
        
        public Boolean? bPuedeDarBaja {
            get { return this.bpuedeDarBaja; }
            set { this.bpuedeDarBaja = value; }
        }
        
        public String sAdscripcion {
            get { return this.sadscripcion; }
            set { this.sadscripcion = value; }
        }
        
        public String sCorreoElectronico {
            get { return this.scorreoElectronico; }
            set { this.scorreoElectronico = value; }
        }
        
        public String sCveEstadoCivil {
            get { return this.scveEstadoCivil; }
            set { this.scveEstadoCivil = value; }
        }
        
        public String sCveUnidadMedica {
            get { return this.scveUnidadMedica; }
            set { this.scveUnidadMedica = value; }
        }
        
        public String sCveParentesco {
            get { return this.scveParentesco; }
            set { this.scveParentesco = value; }
        }
        
        public String sCveDelegacion {
            get { return this.scveDelegacion; }
            set { this.scveDelegacion = value; }
        }
        
        public Int16? siCveEstatus {
            get { return this.sicveEstatus; }
            set { this.sicveEstatus = value; }
        }
        
        public Int16? siCveMovimiento {
            get { return this.sicveMovimiento; }
            set { this.sicveMovimiento = value; }
        }
        
        public Int16? siCveMunicipio {
            get { return this.sicveMunicipio; }
            set { this.sicveMunicipio = value; }
        }
        
        public Int16? siCveEntidadFederativa {
            get { return this.sicveEntidadFederativa; }
            set { this.sicveEntidadFederativa = value; }
        }
        
        public Boolean? bVerificarDerecho {
            get { return this.bverificarDerecho; }
            set { this.bverificarDerecho = value; }
        }
        
        public Boolean? bAdaptacion {
            get { return this.badaptacion; }
            set { this.badaptacion = value; }
        }
        
        public DateTime? dFechaUltimaVerificacion {
            get { return this.dfechaUltimaVerificacion; }
            set { this.dfechaUltimaVerificacion = value; }
        }
        
        public Int32? iEstatusSINDO {
            get { return this.iestatusSINDO; }
            set { this.iestatusSINDO = value; }
        }
        
        /// <summary>
        /// The getter returns the stored array itself, so a caller that edits its bytes changes
        /// this object's photo data too.
        /// </summary>
        public byte[] btFoto {
            get { return this.btfoto; }
            set { this.btfoto = value; }
        }
        
        public Boolean? bBecario {
            get { return this.bbecario; }
            set { this.bbecario = value; }
        }
        
        public Boolean? bEnviar {
            get { return this.benviar; }
            set { this.benviar = value; }
        }
        
        /// <summary>
        /// Builds the line by appending each property followed by "|", so all 31 values, including
        /// the last, carry a trailing separator. For example, a default-constructed object with
        /// every string empty gives twelve pipes in a row, then the construction time.
        /// </summary>
        public override string ToString() {
            String ret = "";
            
            // The base class text comes first with no separator added, so the first field follows
            // it directly.
            ret += base.ToString();
            
            // Concatenating a null string or an empty nullable adds nothing, so null fields become
            // empty segments and the separator count stays at 31.
            ret += (this.sApellidoPaterno + "|");
            ret += (this.sNSS + "|");
            ret += (this.sApellidoMaterno + "|");
            ret += (this.sNombre + "|");
            ret += (this.sCalle + "|");
            ret += (this.sNumeroExterior + "|");
            ret += (this.sNumeroInterior + "|");
            ret += (this.sColonia + "|");
            ret += (this.sCodigoPostal + "|");
            ret += (this.sCURP + "|");
            ret += (this.sTelefono + "|");
            ret += (this.sGenero + "|");
            // A DateTime? with a value is formatted with the current culture, so the text of this
            // segment depends on the machine's regional settings.
            ret += (this.dFechaBajaSINDO + "|");
            // A Boolean? with a value prints as True or False, and with no value prints as
            // nothing.
            ret += (this.bPuedeDarBaja + "|");
            ret += (this.sAdscripcion + "|");
            ret += (this.sCorreoElectronico + "|");
            ret += (this.sCveEstadoCivil + "|");
            ret += (this.sCveUnidadMedica + "|");
            ret += (this.sCveParentesco + "|");
            ret += (this.sCveDelegacion + "|");
            ret += (this.siCveEstatus + "|");
            ret += (this.siCveMovimiento + "|");
            ret += (this.siCveMunicipio + "|");
            ret += (this.siCveEntidadFederativa + "|");
            ret += (this.bVerificarDerecho + "|");
            ret += (this.bAdaptacion + "|");
            ret += (this.dFechaUltimaVerificacion + "|");
            ret += (this.iEstatusSINDO + "|");
            // Concatenating a byte array adds its type name, System.Byte[], not its contents, or
            // nothing when the array is null.
            ret += (this.btFoto + "|");
            ret += (this.bBecario + "|");
            ret += (this.bEnviar + "|");
            return ret;
        }

        /// <summary>
        /// Sets all 31 fields to null, including the strings, codes, flags and dates that the
        /// initializers had set to "", 0, false or the current time.
        /// </summary>
        public override void StartNullDto() {
            this.sApellidoPaterno = null;
            this.sNSS = null;
            this.sApellidoMaterno = null;
            this.sNombre = null;
            this.sCalle = null;
            this.sNumeroExterior = null;
            this.sNumeroInterior = null;
            this.sColonia = null;
            this.sCodigoPostal = null;
            this.sCURP = null;
            this.sTelefono = null;
            this.sGenero = null;
            // Because the value fields are declared nullable, they can hold null here; after this
            // call, ToString prints an empty segment for every field.
            this.dFechaBajaSINDO = null;
            this.bPuedeDarBaja = null;
            this.sAdscripcion = null;
            this.sCorreoElectronico = null;
            this.sCveEstadoCivil = null;
            this.sCveUnidadMedica = null;
            this.sCveParentesco = null;
            this.sCveDelegacion = null;
            this.siCveEstatus = null;
            this.siCveMovimiento = null;
            this.siCveMunicipio = null;
            this.siCveEntidadFederativa = null;
            this.bVerificarDerecho = null;
            this.bAdaptacion = null;
            this.dFechaUltimaVerificacion = null;
            this.iEstatusSINDO = null;
            // Drops this object's reference to the photo array; an array shared with a copy made
            // by the copy constructor remains held by that copy.
            this.btFoto = null;
            this.bBecario = null;
            this.bEnviar = null;
        }
    }
}
