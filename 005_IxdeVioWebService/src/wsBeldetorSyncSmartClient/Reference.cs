namespace IxdeVio.Web.Service.wsBeldetorSyncSmartClient {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://drarono.gob.mx/webservices", IsNullable=false)]
    public class AutorizacionHeader : System.Web.Services.Protocols.SoapHeader {
        
        private string claveNumUnidadField;
        
        private string claveEsquemaField;
        
        private string claveLocalidadField;
        
        private string claveDelegacionField;
        
        private string idAppField;
        
        private string cCapiCom_FirmaField;
        
        private System.Xml.XmlAttribute[] anyAttrField;
        
        public string ClaveNumUnidad {
            get {
                return this.claveNumUnidadField;
            }
            set {
                this.claveNumUnidadField = value;
            }
        }
        
        public string ClaveEsquema {
            get {
                return this.claveEsquemaField;
            }
            set {
                this.claveEsquemaField = value;
            }
        }
        
        public string ClaveLocalidad {
            get {
                return this.claveLocalidadField;
            }
            set {
                this.claveLocalidadField = value;
            }
        }
        
        public string ClaveDelegacion {
            get {
                return this.claveDelegacionField;
            }
            set {
                this.claveDelegacionField = value;
            }
        }
        
        public string IdApp {
            get {
                return this.idAppField;
            }
            set {
                this.idAppField = value;
            }
        }
        
        public string CCapiCom_Firma {
            get {
                return this.cCapiCom_FirmaField;
            }
            set {
                this.cCapiCom_FirmaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAnyAttributeAttribute()]
        public System.Xml.XmlAttribute[] AnyAttr {
            get {
                return this.anyAttrField;
            }
            set {
                this.anyAttrField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(NinoResponsableDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AsistenciaPersonaAutDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EvDRespuestaExamenDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EvDProgramacionNinoExamenDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PersonaAutorizadaDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EmpresaAseguradoDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BajaDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SolicitudDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PersonalDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SalaNinoDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PersonalSalaDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PersonalIngresoDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PersonalBajaDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(NinoDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(IndicadorPersonalSyncDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AsistenciaDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AseguradoDto))]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class BaseDto {
        
        private bool bEjecutadoField;
        
        private string sMensajeField;
        
        public bool bEjecutado {
            get {
                return this.bEjecutadoField;
            }
            set {
                this.bEjecutadoField = value;
            }
        }
        
        public string sMensaje {
            get {
                return this.sMensajeField;
            }
            set {
                this.sMensajeField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class NinoResponsableDto : BaseDto {
        
        private string sCURPNinoField;
        
        private string sCvePersonaAutorizadaField;
        
        private string sParentescoField;
        
        public string sCURPNino {
            get {
                return this.sCURPNinoField;
            }
            set {
                this.sCURPNinoField = value;
            }
        }
        
        public string sCvePersonaAutorizada {
            get {
                return this.sCvePersonaAutorizadaField;
            }
            set {
                this.sCvePersonaAutorizadaField = value;
            }
        }
        
        public string sParentesco {
            get {
                return this.sParentescoField;
            }
            set {
                this.sParentescoField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class AsistenciaPersonaAutDto : BaseDto {
        
        private string sMesIngresoField;
        
        private System.DateTime dFechaField;
        
        private string sCurpNinoField;
        
        private int iConsecutivoField;
        
        private string sCvePersonaAutorizadaField;
        
        private string sCveNumeroUnidadField;
        
        private string sCveDelegacionField;
        
        private string sCveEsquemaField;
        
        private string sCveLocalidadField;
        
        public string sMesIngreso {
            get {
                return this.sMesIngresoField;
            }
            set {
                this.sMesIngresoField = value;
            }
        }
        
        public System.DateTime dFecha {
            get {
                return this.dFechaField;
            }
            set {
                this.dFechaField = value;
            }
        }
        
        public string sCurpNino {
            get {
                return this.sCurpNinoField;
            }
            set {
                this.sCurpNinoField = value;
            }
        }
        
        public int iConsecutivo {
            get {
                return this.iConsecutivoField;
            }
            set {
                this.iConsecutivoField = value;
            }
        }
        
        public string sCvePersonaAutorizada {
            get {
                return this.sCvePersonaAutorizadaField;
            }
            set {
                this.sCvePersonaAutorizadaField = value;
            }
        }
        
        public string sCveNumeroUnidad {
            get {
                return this.sCveNumeroUnidadField;
            }
            set {
                this.sCveNumeroUnidadField = value;
            }
        }
        
        public string sCveDelegacion {
            get {
                return this.sCveDelegacionField;
            }
            set {
                this.sCveDelegacionField = value;
            }
        }
        
        public string sCveEsquema {
            get {
                return this.sCveEsquemaField;
            }
            set {
                this.sCveEsquemaField = value;
            }
        }
        
        public string sCveLocalidad {
            get {
                return this.sCveLocalidadField;
            }
            set {
                this.sCveLocalidadField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class EvDRespuestaExamenDto : BaseDto {
        
        private System.Nullable<short> iConsecutivoField;
        
        private string sCveExamenField;
        
        private string sCURPNinoField;
        
        private string sCvePreguntaField;
        
        private string sCveRespuestaField;
        
        private System.Nullable<short> iCveTipoEvaluacionField;
        
        private string sObservacionField;
        
        private System.Nullable<bool> bActivoField;
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iConsecutivo {
            get {
                return this.iConsecutivoField;
            }
            set {
                this.iConsecutivoField = value;
            }
        }
        
        public string sCveExamen {
            get {
                return this.sCveExamenField;
            }
            set {
                this.sCveExamenField = value;
            }
        }
        
        public string sCURPNino {
            get {
                return this.sCURPNinoField;
            }
            set {
                this.sCURPNinoField = value;
            }
        }
        
        public string sCvePregunta {
            get {
                return this.sCvePreguntaField;
            }
            set {
                this.sCvePreguntaField = value;
            }
        }
        
        public string sCveRespuesta {
            get {
                return this.sCveRespuestaField;
            }
            set {
                this.sCveRespuestaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iCveTipoEvaluacion {
            get {
                return this.iCveTipoEvaluacionField;
            }
            set {
                this.iCveTipoEvaluacionField = value;
            }
        }
        
        public string sObservacion {
            get {
                return this.sObservacionField;
            }
            set {
                this.sObservacionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<bool> bActivo {
            get {
                return this.bActivoField;
            }
            set {
                this.bActivoField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class EvDProgramacionNinoExamenDto : BaseDto {
        
        private System.Nullable<short> iConsecutivoField;
        
        private string sCveExamenField;
        
        private string sCURPNinoField;
        
        private System.Nullable<System.DateTime> dProgarmadoDelField;
        
        private System.Nullable<System.DateTime> dProgramadoAlField;
        
        private System.Nullable<System.DateTime> dFechaAplicacionField;
        
        private System.Nullable<short> iCveTipoEvaluacionField;
        
        private string sCveEstatusField;
        
        private System.Nullable<short> bAplicadoField;
        
        private string sObservacionField;
        
        private string sObservacionEliminadaField;
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iConsecutivo {
            get {
                return this.iConsecutivoField;
            }
            set {
                this.iConsecutivoField = value;
            }
        }
        
        public string sCveExamen {
            get {
                return this.sCveExamenField;
            }
            set {
                this.sCveExamenField = value;
            }
        }
        
        public string sCURPNino {
            get {
                return this.sCURPNinoField;
            }
            set {
                this.sCURPNinoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dProgarmadoDel {
            get {
                return this.dProgarmadoDelField;
            }
            set {
                this.dProgarmadoDelField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dProgramadoAl {
            get {
                return this.dProgramadoAlField;
            }
            set {
                this.dProgramadoAlField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaAplicacion {
            get {
                return this.dFechaAplicacionField;
            }
            set {
                this.dFechaAplicacionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iCveTipoEvaluacion {
            get {
                return this.iCveTipoEvaluacionField;
            }
            set {
                this.iCveTipoEvaluacionField = value;
            }
        }
        
        public string sCveEstatus {
            get {
                return this.sCveEstatusField;
            }
            set {
                this.sCveEstatusField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> bAplicado {
            get {
                return this.bAplicadoField;
            }
            set {
                this.bAplicadoField = value;
            }
        }
        
        public string sObservacion {
            get {
                return this.sObservacionField;
            }
            set {
                this.sObservacionField = value;
            }
        }
        
        public string sObservacionEliminada {
            get {
                return this.sObservacionEliminadaField;
            }
            set {
                this.sObservacionEliminadaField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class PersonaAutorizadaDto : BaseDto {
        
        private string sCurpField;
        
        private string sApellidoPaternoField;
        
        private string sApellidoMaternoField;
        
        private string sCvePersonaAutorizadaField;
        
        private string sNombreField;
        
        private string sCalleField;
        
        private string sNumeroExteriorField;
        
        private string sNumeroInteriorField;
        
        private string sColoniaField;
        
        private string sCodigoPostalField;
        
        private string sTelefonoCasaField;
        
        private string sTelefonoTrabajoField;
        
        private string sExtensionField;
        
        private System.Nullable<int> iCveEntidadFederativaField;
        
        private System.Nullable<int> iCveMunicipioField;
        
        private string sCveNumeroUnidadField;
        
        private string sCveDelegacionField;
        
        private string sCveEsquemaField;
        
        private string sCveLocalidadField;
        
        private byte[] FotoField;
        
        public string sCurp {
            get {
                return this.sCurpField;
            }
            set {
                this.sCurpField = value;
            }
        }
        
        public string sApellidoPaterno {
            get {
                return this.sApellidoPaternoField;
            }
            set {
                this.sApellidoPaternoField = value;
            }
        }
        
        public string sApellidoMaterno {
            get {
                return this.sApellidoMaternoField;
            }
            set {
                this.sApellidoMaternoField = value;
            }
        }
        
        public string sCvePersonaAutorizada {
            get {
                return this.sCvePersonaAutorizadaField;
            }
            set {
                this.sCvePersonaAutorizadaField = value;
            }
        }
        
        public string sNombre {
            get {
                return this.sNombreField;
            }
            set {
                this.sNombreField = value;
            }
        }
        
        public string sCalle {
            get {
                return this.sCalleField;
            }
            set {
                this.sCalleField = value;
            }
        }
        
        public string sNumeroExterior {
            get {
                return this.sNumeroExteriorField;
            }
            set {
                this.sNumeroExteriorField = value;
            }
        }
        
        public string sNumeroInterior {
            get {
                return this.sNumeroInteriorField;
            }
            set {
                this.sNumeroInteriorField = value;
            }
        }
        
        public string sColonia {
            get {
                return this.sColoniaField;
            }
            set {
                this.sColoniaField = value;
            }
        }
        
        public string sCodigoPostal {
            get {
                return this.sCodigoPostalField;
            }
            set {
                this.sCodigoPostalField = value;
            }
        }
        
        public string sTelefonoCasa {
            get {
                return this.sTelefonoCasaField;
            }
            set {
                this.sTelefonoCasaField = value;
            }
        }
        
        public string sTelefonoTrabajo {
            get {
                return this.sTelefonoTrabajoField;
            }
            set {
                this.sTelefonoTrabajoField = value;
            }
        }
        
        public string sExtension {
            get {
                return this.sExtensionField;
            }
            set {
                this.sExtensionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> iCveEntidadFederativa {
            get {
                return this.iCveEntidadFederativaField;
            }
            set {
                this.iCveEntidadFederativaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> iCveMunicipio {
            get {
                return this.iCveMunicipioField;
            }
            set {
                this.iCveMunicipioField = value;
            }
        }
        
        public string sCveNumeroUnidad {
            get {
                return this.sCveNumeroUnidadField;
            }
            set {
                this.sCveNumeroUnidadField = value;
            }
        }
        
        public string sCveDelegacion {
            get {
                return this.sCveDelegacionField;
            }
            set {
                this.sCveDelegacionField = value;
            }
        }
        
        public string sCveEsquema {
            get {
                return this.sCveEsquemaField;
            }
            set {
                this.sCveEsquemaField = value;
            }
        }
        
        public string sCveLocalidad {
            get {
                return this.sCveLocalidadField;
            }
            set {
                this.sCveLocalidadField = value;
            }
        }
        
        public byte[] Foto {
            get {
                return this.FotoField;
            }
            set {
                this.FotoField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class EmpresaAseguradoDto : BaseDto {
        
        private string sNSSField;
        
        private string sRegistroPatronalField;
        
        private string sPuestoField;
        
        private string sRazonSocialField;
        
        private string sCalleField;
        
        private string sNumeroExteriorField;
        
        private string sNumeroInteriorField;
        
        private string sColoniaField;
        
        private string sCodigoPostalField;
        
        private string sHorarioTrabajoInicioField;
        
        private string sHorarioTrabajoFinField;
        
        private string sTelefonoField;
        
        private string sExtsField;
        
        private string sMatriculaField;
        
        private string sCveModalidadField;
        
        private System.Nullable<short> siCveMunicipioField;
        
        private System.Nullable<short> siCveEntidadFederativaField;
        
        private string sHorarioObservacionesField;
        
        public string sNSS {
            get {
                return this.sNSSField;
            }
            set {
                this.sNSSField = value;
            }
        }
        
        public string sRegistroPatronal {
            get {
                return this.sRegistroPatronalField;
            }
            set {
                this.sRegistroPatronalField = value;
            }
        }
        
        public string sPuesto {
            get {
                return this.sPuestoField;
            }
            set {
                this.sPuestoField = value;
            }
        }
        
        public string sRazonSocial {
            get {
                return this.sRazonSocialField;
            }
            set {
                this.sRazonSocialField = value;
            }
        }
        
        public string sCalle {
            get {
                return this.sCalleField;
            }
            set {
                this.sCalleField = value;
            }
        }
        
        public string sNumeroExterior {
            get {
                return this.sNumeroExteriorField;
            }
            set {
                this.sNumeroExteriorField = value;
            }
        }
        
        public string sNumeroInterior {
            get {
                return this.sNumeroInteriorField;
            }
            set {
                this.sNumeroInteriorField = value;
            }
        }
        
        public string sColonia {
            get {
                return this.sColoniaField;
            }
            set {
                this.sColoniaField = value;
            }
        }
        
        public string sCodigoPostal {
            get {
                return this.sCodigoPostalField;
            }
            set {
                this.sCodigoPostalField = value;
            }
        }
        
        public string sHorarioTrabajoInicio {
            get {
                return this.sHorarioTrabajoInicioField;
            }
            set {
                this.sHorarioTrabajoInicioField = value;
            }
        }
        
        public string sHorarioTrabajoFin {
            get {
                return this.sHorarioTrabajoFinField;
            }
            set {
                this.sHorarioTrabajoFinField = value;
            }
        }
        
        public string sTelefono {
            get {
                return this.sTelefonoField;
            }
            set {
                this.sTelefonoField = value;
            }
        }
        
        public string sExts {
            get {
                return this.sExtsField;
            }
            set {
                this.sExtsField = value;
            }
        }
        
        public string sMatricula {
            get {
                return this.sMatriculaField;
            }
            set {
                this.sMatriculaField = value;
            }
        }
        
        public string sCveModalidad {
            get {
                return this.sCveModalidadField;
            }
            set {
                this.sCveModalidadField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> siCveMunicipio {
            get {
                return this.siCveMunicipioField;
            }
            set {
                this.siCveMunicipioField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> siCveEntidadFederativa {
            get {
                return this.siCveEntidadFederativaField;
            }
            set {
                this.siCveEntidadFederativaField = value;
            }
        }
        
        public string sHorarioObservaciones {
            get {
                return this.sHorarioObservacionesField;
            }
            set {
                this.sHorarioObservacionesField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class BajaDto : BaseDto {
        
        private int iConsecutivoField;
        
        private string sCURPNinoField;
        
        private System.DateTime dFechaReingresoField;
        
        private System.DateTime dFechaBajaField;
        
        private string sCveTipoBajaField;
        
        private string sCveMotivoBajaField;
        
        private string sObservacionesField;
        
        public int iConsecutivo {
            get {
                return this.iConsecutivoField;
            }
            set {
                this.iConsecutivoField = value;
            }
        }
        
        public string sCURPNino {
            get {
                return this.sCURPNinoField;
            }
            set {
                this.sCURPNinoField = value;
            }
        }
        
        public System.DateTime dFechaReingreso {
            get {
                return this.dFechaReingresoField;
            }
            set {
                this.dFechaReingresoField = value;
            }
        }
        
        public System.DateTime dFechaBaja {
            get {
                return this.dFechaBajaField;
            }
            set {
                this.dFechaBajaField = value;
            }
        }
        
        public string sCveTipoBaja {
            get {
                return this.sCveTipoBajaField;
            }
            set {
                this.sCveTipoBajaField = value;
            }
        }
        
        public string sCveMotivoBaja {
            get {
                return this.sCveMotivoBajaField;
            }
            set {
                this.sCveMotivoBajaField = value;
            }
        }
        
        public string sObservaciones {
            get {
                return this.sObservacionesField;
            }
            set {
                this.sObservacionesField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class SolicitudDto : BaseDto {
        
        private short siAnioField;
        
        private decimal dcFolioField;
        
        private string sCURPNinoField;
        
        private System.DateTime dFechaEmisionField;
        
        private System.DateTime dFechaProbableInscripcionField;
        
        private System.DateTime dFechaOrientacionInicialField;
        
        private string sObservacionesField;
        
        private short iCveEstatusField;
        
        private System.DateTime dFechaInscripcionField;
        
        private System.DateTime dFechaTramiteField;
        
        private System.Nullable<int> iIdInternetField;
        
        private System.Nullable<int> iRedictaminacionField;
        
        private System.Nullable<int> iIdPrioridadField;
        
        private System.DateTime dFechaCancelacionField;
        
        private System.Nullable<short> iCveEstatusAlCancelarField;
        
        private System.Nullable<short> iIdMedioCancelacionField;
        
        private System.Nullable<short> iIdMotivoCancelacionField;
        
        private System.Nullable<System.DateTime> dInsercionField;
        
        private System.Nullable<System.DateTime> dUltimaActualizacionField;
        
        private System.Nullable<bool> bContinuidadField;
        
        private System.Nullable<System.DateTime> dFechaContinuidadField;
        
        private System.Nullable<short> iAnioReferenciaContinuidadField;
        
        private System.Nullable<float> iFolioReferenciaContinuidadField;
        
        private System.Nullable<bool> bDiscapacidadField;
        
        private string cCveNumeroSalaDiscapacidadField;
        
        private System.Nullable<System.DateTime> dFechaExamenNoRequisitadoField;
        
        public short siAnio {
            get {
                return this.siAnioField;
            }
            set {
                this.siAnioField = value;
            }
        }
        
        public decimal dcFolio {
            get {
                return this.dcFolioField;
            }
            set {
                this.dcFolioField = value;
            }
        }
        
        public string sCURPNino {
            get {
                return this.sCURPNinoField;
            }
            set {
                this.sCURPNinoField = value;
            }
        }
        
        public System.DateTime dFechaEmision {
            get {
                return this.dFechaEmisionField;
            }
            set {
                this.dFechaEmisionField = value;
            }
        }
        
        public System.DateTime dFechaProbableInscripcion {
            get {
                return this.dFechaProbableInscripcionField;
            }
            set {
                this.dFechaProbableInscripcionField = value;
            }
        }
        
        public System.DateTime dFechaOrientacionInicial {
            get {
                return this.dFechaOrientacionInicialField;
            }
            set {
                this.dFechaOrientacionInicialField = value;
            }
        }
        
        public string sObservaciones {
            get {
                return this.sObservacionesField;
            }
            set {
                this.sObservacionesField = value;
            }
        }
        
        public short iCveEstatus {
            get {
                return this.iCveEstatusField;
            }
            set {
                this.iCveEstatusField = value;
            }
        }
        
        public System.DateTime dFechaInscripcion {
            get {
                return this.dFechaInscripcionField;
            }
            set {
                this.dFechaInscripcionField = value;
            }
        }
        
        public System.DateTime dFechaTramite {
            get {
                return this.dFechaTramiteField;
            }
            set {
                this.dFechaTramiteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> iIdInternet {
            get {
                return this.iIdInternetField;
            }
            set {
                this.iIdInternetField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> iRedictaminacion {
            get {
                return this.iRedictaminacionField;
            }
            set {
                this.iRedictaminacionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> iIdPrioridad {
            get {
                return this.iIdPrioridadField;
            }
            set {
                this.iIdPrioridadField = value;
            }
        }
        
        public System.DateTime dFechaCancelacion {
            get {
                return this.dFechaCancelacionField;
            }
            set {
                this.dFechaCancelacionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iCveEstatusAlCancelar {
            get {
                return this.iCveEstatusAlCancelarField;
            }
            set {
                this.iCveEstatusAlCancelarField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iIdMedioCancelacion {
            get {
                return this.iIdMedioCancelacionField;
            }
            set {
                this.iIdMedioCancelacionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iIdMotivoCancelacion {
            get {
                return this.iIdMotivoCancelacionField;
            }
            set {
                this.iIdMotivoCancelacionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dInsercion {
            get {
                return this.dInsercionField;
            }
            set {
                this.dInsercionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dUltimaActualizacion {
            get {
                return this.dUltimaActualizacionField;
            }
            set {
                this.dUltimaActualizacionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<bool> bContinuidad {
            get {
                return this.bContinuidadField;
            }
            set {
                this.bContinuidadField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaContinuidad {
            get {
                return this.dFechaContinuidadField;
            }
            set {
                this.dFechaContinuidadField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iAnioReferenciaContinuidad {
            get {
                return this.iAnioReferenciaContinuidadField;
            }
            set {
                this.iAnioReferenciaContinuidadField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<float> iFolioReferenciaContinuidad {
            get {
                return this.iFolioReferenciaContinuidadField;
            }
            set {
                this.iFolioReferenciaContinuidadField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<bool> bDiscapacidad {
            get {
                return this.bDiscapacidadField;
            }
            set {
                this.bDiscapacidadField = value;
            }
        }
        
        public string cCveNumeroSalaDiscapacidad {
            get {
                return this.cCveNumeroSalaDiscapacidadField;
            }
            set {
                this.cCveNumeroSalaDiscapacidadField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaExamenNoRequisitado {
            get {
                return this.dFechaExamenNoRequisitadoField;
            }
            set {
                this.dFechaExamenNoRequisitadoField = value;
            }
        }
    }
}
