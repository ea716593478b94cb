namespace IxdeVio.Web.Service.wsInscripcion {
    using System;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://servicios.example/webservices")]
    public class SolicitudDto {
        
        private System.Nullable<short> siAnioField;
        
        private System.Nullable<decimal> dcFolioField;
        
        private string sCURPNinoField;
        
        private System.Nullable<System.DateTime> dFechaEmisionField;
        
        private System.Nullable<System.DateTime> dFechaProbableInscripcionField;
        
        private System.Nullable<System.DateTime> dFechaOrientacionInicialField;
        
        private System.Nullable<System.DateTime> dFechaVencimientoField;
        
        private string sObservacionesField;
        
        private bool bEliminadoField;
        
        private System.Nullable<short> iCveEstatusField;
        
        private System.Nullable<System.DateTime> dFechaInscripcionField;
        
        private System.Nullable<System.DateTime> dFechaTramiteField;
        
        private NinoDto menorField;
        
        private AseguradoDto aseguradoField;
        
        private EmpresaAseguradoDto empresaField;
        
        private int iIdInternetField;
        
        private int iCveTipoField;
        
        private PrioridadSolicitudDto prioridadField;
        
        private string sFolioInternetField;
        
        private UnidadDto unidadDtoField;
        
        private string sCiudadAseguradoField;
        
        private string sEntidadFederativaAseguradoField;
        
        private string sCiudadEmpresaField;
        
        private string sEntidadFederativaEmpresaField;
        
        private string sEdadNinoField;
        
        private string sNombreSalaField;
        
        private string sNumeroSalaField;
        
        private System.Nullable<System.DateTime> dFechaCancelacionField;
        
        private MedioCancelacionDto medioCancelacionDtoField;
        
        private MotivoCancelacionDto motivoCancelacionDtoField;
        
        private System.Nullable<short> iCveEstatusAlCancelarField;
        
        private int iConsecutivoField;
        
        private System.DateTime dFechaBajaField;
        
        private string sCveTipoBajaField;
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> siAnio {
            get {
                return this.siAnioField;
            }
            set {
                this.siAnioField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<decimal> dcFolio {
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
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaEmision {
            get {
                return this.dFechaEmisionField;
            }
            set {
                this.dFechaEmisionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaProbableInscripcion {
            get {
                return this.dFechaProbableInscripcionField;
            }
            set {
                this.dFechaProbableInscripcionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaOrientacionInicial {
            get {
                return this.dFechaOrientacionInicialField;
            }
            set {
                this.dFechaOrientacionInicialField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaVencimiento {
            get {
                return this.dFechaVencimientoField;
            }
            set {
                this.dFechaVencimientoField = value;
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
        
        public bool bEliminado {
            get {
                return this.bEliminadoField;
            }
            set {
                this.bEliminadoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iCveEstatus {
            get {
                return this.iCveEstatusField;
            }
            set {
                this.iCveEstatusField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaInscripcion {
            get {
                return this.dFechaInscripcionField;
            }
            set {
                this.dFechaInscripcionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaTramite {
            get {
                return this.dFechaTramiteField;
            }
            set {
                this.dFechaTramiteField = value;
            }
        }
        
        public NinoDto Menor {
            get {
                return this.menorField;
            }
            set {
                this.menorField = value;
            }
        }
        
        public AseguradoDto Asegurado {
            get {
                return this.aseguradoField;
            }
            set {
                this.aseguradoField = value;
            }
        }
        
        public EmpresaAseguradoDto Empresa {
            get {
                return this.empresaField;
            }
            set {
                this.empresaField = value;
            }
        }
        
        public int iIdInternet {
            get {
                return this.iIdInternetField;
            }
            set {
                this.iIdInternetField = value;
            }
        }
        
        public int iCveTipo {
            get {
                return this.iCveTipoField;
            }
            set {
                this.iCveTipoField = value;
            }
        }
        
        public PrioridadSolicitudDto Prioridad {
            get {
                return this.prioridadField;
            }
            set {
                this.prioridadField = value;
            }
        }
        
        public string sFolioInternet {
            get {
                return this.sFolioInternetField;
            }
            set {
                this.sFolioInternetField = value;
            }
        }
        
        public UnidadDto UnidadDto {
            get {
                return this.unidadDtoField;
            }
            set {
                this.unidadDtoField = value;
            }
        }
        
        public string sCiudadAsegurado {
            get {
                return this.sCiudadAseguradoField;
            }
            set {
                this.sCiudadAseguradoField = value;
            }
        }
        
        public string sEntidadFederativaAsegurado {
            get {
                return this.sEntidadFederativaAseguradoField;
            }
            set {
                this.sEntidadFederativaAseguradoField = value;
            }
        }
        
        public string sCiudadEmpresa {
            get {
                return this.sCiudadEmpresaField;
            }
            set {
                this.sCiudadEmpresaField = value;
            }
        }
        
        public string sEntidadFederativaEmpresa {
            get {
                return this.sEntidadFederativaEmpresaField;
            }
            set {
                this.sEntidadFederativaEmpresaField = value;
            }
        }
        
        public string sEdadNino {
            get {
                return this.sEdadNinoField;
            }
            set {
                this.sEdadNinoField = value;
            }
        }
        
        public string sNombreSala {
            get {
                return this.sNombreSalaField;
            }
            set {
                this.sNombreSalaField = value;
            }
        }
        
        public string sNumeroSala {
            get {
                return this.sNumeroSalaField;
            }
            set {
                this.sNumeroSalaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaCancelacion {
            get {
                return this.dFechaCancelacionField;
            }
            set {
                this.dFechaCancelacionField = value;
            }
        }
        
        public MedioCancelacionDto MedioCancelacionDto {
            get {
                return this.medioCancelacionDtoField;
            }
            set {
                this.medioCancelacionDtoField = value;
            }
        }
        
        public MotivoCancelacionDto MotivoCancelacionDto {
            get {
                return this.motivoCancelacionDtoField;
            }
            set {
                this.motivoCancelacionDtoField = value;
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
        
        public int iConsecutivo {
            get {
                return this.iConsecutivoField;
            }
            set {
                this.iConsecutivoField = value;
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
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://servicios.example/webservices")]
    public class NinoDto : BaseDto {
        
        private string sApellidoPaternoField;
        
        private string sCURPNinoField;
        
        private string sApellidoMaternoField;
        
        private string sNombreField;
        
        private System.DateTime dFechaNacimientoField;
        
        private System.Nullable<System.DateTime> dFechaInscripcionField;
        
        private string sNSSField;
        
        private string sGeneroField;
        
        private short siCveEstatusField;
        
        private int iNumeroModificacionField;
        
        public string sApellidoPaterno {
            get {
                return this.sApellidoPaternoField;
            }
            set {
                this.sApellidoPaternoField = value;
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
        
        public string sApellidoMaterno {
            get {
                return this.sApellidoMaternoField;
            }
            set {
                this.sApellidoMaternoField = value;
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
        
        public System.DateTime dFechaNacimiento {
            get {
                return this.dFechaNacimientoField;
            }
            set {
                this.dFechaNacimientoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaInscripcion {
            get {
                return this.dFechaInscripcionField;
            }
            set {
                this.dFechaInscripcionField = value;
            }
        }
        
        public string sNSS {
            get {
                return this.sNSSField;
            }
            set {
                this.sNSSField = value;
            }
        }
        
        public string sGenero {
            get {
                return this.sGeneroField;
            }
            set {
                this.sGeneroField = value;
            }
        }
        
        public short siCveEstatus {
            get {
                return this.siCveEstatusField;
            }
            set {
                this.siCveEstatusField = value;
            }
        }
        
        public int iNumeroModificacion {
            get {
                return this.iNumeroModificacionField;
            }
            set {
                this.iNumeroModificacionField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SalaNinoDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AseguradoDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EmpresaAseguradoDto))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(NinoDto))]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://servicios.example/webservices")]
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://servicios.example/webservices")]
    public class SalaNinoDto : BaseDto {
        
        private string sCURPNinoField;
        
        private string sCveTurnoField;
        
        private string sMesIngresoField;
        
        private string sCveNumeroSalaField;
        
        private string sCveNumeroUnidadField;
        
        private string sCveDelegacionField;
        
        private string sCveLocalidadField;
        
        private string sCveEsquemaField;
        
        private System.Nullable<System.DateTime> dFechaRegistroField;
        
        public string sCURPNino {
            get {
                return this.sCURPNinoField;
            }
            set {
                this.sCURPNinoField = value;
            }
        }
        
        public string sCveTurno {
            get {
                return this.sCveTurnoField;
            }
            set {
                this.sCveTurnoField = value;
            }
        }
        
        public string sMesIngreso {
            get {
                return this.sMesIngresoField;
            }
            set {
                this.sMesIngresoField = value;
            }
        }
        
        public string sCveNumeroSala {
            get {
                return this.sCveNumeroSalaField;
            }
            set {
                this.sCveNumeroSalaField = value;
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
        
        public string sCveLocalidad {
            get {
                return this.sCveLocalidadField;
            }
            set {
                this.sCveLocalidadField = value;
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
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaRegistro {
            get {
                return this.dFechaRegistroField;
            }
            set {
                this.dFechaRegistroField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://servicios.example/webservices")]
    public class AseguradoDto : BaseDto {
        
        private string sApellidoPaternoField;
        
        private string sNSSField;
        
        private string sApellidoMaternoField;
        
        private string sNombreField;
        
        private string sCalleField;
        
        private string sNumeroExteriorField;
        
        private string sNumeroInteriorField;
        
        private string sColoniaField;
        
        private string sCodigoPostalField;
        
        private string sCURPField;
        
        private string sTelefonoField;
        
        private string sGeneroField;
        
        private System.Nullable<System.DateTime> dFechaBajaSINDOField;
        
        private bool bPuedeDarBajaField;
        
        private string sAdscripcionField;
        
        private string sCorreoElectronicoField;
        
        private string sCveEstadoCivilField;
        
        private string sCveUnidadMedicaField;
        
        private string sCveParentescoField;
        
        private string sCveDelegacionField;
        
        private System.Nullable<short> siCveEstatusField;
        
        private System.Nullable<short> siCveMovimientoField;
        
        private System.Nullable<short> siCveMunicipioField;
        
        private System.Nullable<short> siCveEntidadFederativaField;
        
        private System.Nullable<bool> bVerificarDerechoField;
        
        private System.Nullable<bool> bAdaptacionField;
        
        private System.Nullable<System.DateTime> dFechaUltimaVerificacionField;
        
        private System.Nullable<int> iEstatusSINDOField;
        
        private System.Nullable<short> iIdCatTipoTutorField;
        
        private bool bBecarioField;
        
        public string sApellidoPaterno {
            get {
                return this.sApellidoPaternoField;
            }
            set {
                this.sApellidoPaternoField = value;
            }
        }
        
        public string sNSS {
            get {
                return this.sNSSField;
            }
            set {
                this.sNSSField = value;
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
        
        public string sCURP {
            get {
                return this.sCURPField;
            }
            set {
                this.sCURPField = value;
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
        
        public string sGenero {
            get {
                return this.sGeneroField;
            }
            set {
                this.sGeneroField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaBajaSINDO {
            get {
                return this.dFechaBajaSINDOField;
            }
            set {
                this.dFechaBajaSINDOField = value;
            }
        }
        
        public bool bPuedeDarBaja {
            get {
                return this.bPuedeDarBajaField;
            }
            set {
                this.bPuedeDarBajaField = value;
            }
        }
        
        public string sAdscripcion {
            get {
                return this.sAdscripcionField;
            }
            set {
                this.sAdscripcionField = value;
            }
        }
        
        public string sCorreoElectronico {
            get {
                return this.sCorreoElectronicoField;
            }
            set {
                this.sCorreoElectronicoField = value;
            }
        }
        
        public string sCveEstadoCivil {
            get {
                return this.sCveEstadoCivilField;
            }
            set {
                this.sCveEstadoCivilField = value;
            }
        }
        
        public string sCveUnidadMedica {
            get {
                return this.sCveUnidadMedicaField;
            }
            set {
                this.sCveUnidadMedicaField = value;
            }
        }
        
        public string sCveParentesco {
            get {
                return this.sCveParentescoField;
            }
            set {
                this.sCveParentescoField = value;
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
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> siCveEstatus {
            get {
                return this.siCveEstatusField;
            }
            set {
                this.siCveEstatusField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> siCveMovimiento {
            get {
                return this.siCveMovimientoField;
            }
            set {
                this.siCveMovimientoField = value;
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
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<bool> bVerificarDerecho {
            get {
                return this.bVerificarDerechoField;
            }
            set {
                this.bVerificarDerechoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<bool> bAdaptacion {
            get {
                return this.bAdaptacionField;
            }
            set {
                this.bAdaptacionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaUltimaVerificacion {
            get {
                return this.dFechaUltimaVerificacionField;
            }
            set {
                this.dFechaUltimaVerificacionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<int> iEstatusSINDO {
            get {
                return this.iEstatusSINDOField;
            }
            set {
                this.iEstatusSINDOField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iIdCatTipoTutor {
            get {
                return this.iIdCatTipoTutorField;
            }
            set {
                this.iIdCatTipoTutorField = value;
            }
        }
        
        public bool bBecario {
            get {
                return this.bBecarioField;
            }
            set {
                this.bBecarioField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://servicios.example/webservices")]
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://servicios.example/webservices")]
    public class BajaDto {
        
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://servicios.example/webservices")]
    public class ListaSalaDisponibilidadDto {
        
        private string cveNumeroSalaField;
        
        private string cveTurnoField;
        
        private string mesInfoField;
        
        private int capacidadField;
        
        private int ocupadosField;
        
        private int disponiblesField;
        
        public string CveNumeroSala {
            get {
                return this.cveNumeroSalaField;
            }
            set {
                this.cveNumeroSalaField = value;
            }
        }
        
        public string CveTurno {
            get {
                return this.cveTurnoField;
            }
            set {
                this.cveTurnoField = value;
            }
        }
        
        public string MesInfo {
            get {
                return this.mesInfoField;
            }
            set {
                this.mesInfoField = value;
            }
        }
        
        public int Capacidad {
            get {
                return this.capacidadField;
            }
            set {
                this.capacidadField = value;
            }
        }
        
        public int Ocupados {
            get {
                return this.ocupadosField;
            }
            set {
                this.ocupadosField = value;
            }
        }
        
        public int Disponibles {
            get {
                return this.disponiblesField;
            }
            set {
                this.disponiblesField = value;
            }
        }
    }
}
