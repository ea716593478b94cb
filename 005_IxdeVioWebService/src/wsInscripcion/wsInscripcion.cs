#pragma warning disable 1591

namespace IxdeVio.Web.Service.wsInscripcion {
    using System.Xml.Serialization;
    
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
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
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class EnvioCorreoBitacoraDto {
        private long iIdField;

        private string cCveNumeroUnidadField;

        private string cCveDelegacionField;

        private string cCveEsquemaField;

        private string cCveLocalidadField;

        private short iIdEnvioCorreoCatTipoCorreoField;

        private string cDestinatarioField;

        private System.DateTime dFechaRecepcionField;

        private short iIdEnvioCorreoCatEstatusField;

        private short iIntentosEnvioField;

        private System.Nullable<System.DateTime> dFechaEnvioField;

        private string cJsonField;

        private string cErrorEnvioField;

        public long iId {
            get {
                return this.iIdField;
            }
            set {
                this.iIdField = value;
            }
        }

        public string cCveNumeroUnidad {
            get {
                return this.cCveNumeroUnidadField;
            }
            set {
                this.cCveNumeroUnidadField = value;
            }
        }

        public string cCveDelegacion {
            get {
                return this.cCveDelegacionField;
            }
            set {
                this.cCveDelegacionField = value;
            }
        }

        public string cCveEsquema {
            get {
                return this.cCveEsquemaField;
            }
            set {
                this.cCveEsquemaField = value;
            }
        }

        public string cCveLocalidad {
            get {
                return this.cCveLocalidadField;
            }
            set {
                this.cCveLocalidadField = value;
            }
        }

        public short iIdEnvioCorreoCatTipoCorreo {
            get {
                return this.iIdEnvioCorreoCatTipoCorreoField;
            }
            set {
                this.iIdEnvioCorreoCatTipoCorreoField = value;
            }
        }

        public string cDestinatario {
            get {
                return this.cDestinatarioField;
            }
            set {
                this.cDestinatarioField = value;
            }
        }

        public System.DateTime dFechaRecepcion {
            get {
                return this.dFechaRecepcionField;
            }
            set {
                this.dFechaRecepcionField = value;
            }
        }

        public short iIdEnvioCorreoCatEstatus {
            get {
                return this.iIdEnvioCorreoCatEstatusField;
            }
            set {
                this.iIdEnvioCorreoCatEstatusField = value;
            }
        }

        public short iIntentosEnvio {
            get {
                return this.iIntentosEnvioField;
            }
            set {
                this.iIntentosEnvioField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFechaEnvio {
            get {
                return this.dFechaEnvioField;
            }
            set {
                this.dFechaEnvioField = value;
            }
        }

        public string cJson {
            get {
                return this.cJsonField;
            }
            set {
                this.cJsonField = value;
            }
        }

        public string cErrorEnvio {
            get {
                return this.cErrorEnvioField;
            }
            set {
                this.cErrorEnvioField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class SalaDto {
        
        private string sCveNumeroSalaField;

        private string sCveNumeroUnidadField;

        private string sCveDelegacionField;

        private string sCveEsquemaField;

        private string sCveLocalidadField;

        private int iCapacidadField;

        private string sCveSalaAgregadaField;

        private int iDisponibilidadField;

        private System.Nullable<short> iInscritosField;

        private System.Nullable<short> iCambiosMasField;

        private System.Nullable<short> iCambiosMenosField;

        private System.Nullable<short> iBecadosSEPField;

        private System.Nullable<short> iSolTramiteField;

        private System.Nullable<short> iDispSugeridaField;

        private int iDispAutorizadaField;

        private System.Nullable<System.DateTime> dUltimaActualizacionField;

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
        
        public int iCapacidad {
            get {
                return this.iCapacidadField;
            }
            set {
                this.iCapacidadField = value;
            }
        }
        
        public string sCveSalaAgregada {
            get {
                return this.sCveSalaAgregadaField;
            }
            set {
                this.sCveSalaAgregadaField = value;
            }
        }
        
        public int iDisponibilidad {
            get {
                return this.iDisponibilidadField;
            }
            set {
                this.iDisponibilidadField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iInscritos {
            get {
                return this.iInscritosField;
            }
            set {
                this.iInscritosField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iCambiosMas {
            get {
                return this.iCambiosMasField;
            }
            set {
                this.iCambiosMasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iCambiosMenos {
            get {
                return this.iCambiosMenosField;
            }
            set {
                this.iCambiosMenosField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iBecadosSEP {
            get {
                return this.iBecadosSEPField;
            }
            set {
                this.iBecadosSEPField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iSolTramite {
            get {
                return this.iSolTramiteField;
            }
            set {
                this.iSolTramiteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<short> iDispSugerida {
            get {
                return this.iDispSugeridaField;
            }
            set {
                this.iDispSugeridaField = value;
            }
        }
        
        public int iDispAutorizada {
            get {
                return this.iDispAutorizadaField;
            }
            set {
                this.iDispAutorizadaField = value;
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
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class MotivoCancelacionDto {
        
        private short iIdMotivoCancelacionField;

        private string cNombreField;

        private bool bActivoField;

        public short iIdMotivoCancelacion {
            get {
                return this.iIdMotivoCancelacionField;
            }
            set {
                this.iIdMotivoCancelacionField = value;
            }
        }

        public string cNombre {
            get {
                return this.cNombreField;
            }
            set {
                this.cNombreField = value;
            }
        }
        
        public bool bActivo {
            get {
                return this.bActivoField;
            }
            set {
                this.bActivoField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class MedioCancelacionDto {
        
        private short iIdMedioCancelacionField;

        private string cNombreField;

        private bool bActivoField;

        public short iIdMedioCancelacion {
            get {
                return this.iIdMedioCancelacionField;
            }
            set {
                this.iIdMedioCancelacionField = value;
            }
        }

        public string cNombre {
            get {
                return this.cNombreField;
            }
            set {
                this.cNombreField = value;
            }
        }
        
        public bool bActivo {
            get {
                return this.bActivoField;
            }
            set {
                this.bActivoField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class UnidadDto {
        
        private string sCveNumeroUnidadField;

        private string sCveDelegacionField;

        private string sCveEsquemaField;

        private string sCveLocalidadField;

        private string sCveSubdelegacionField;

        private string sSubdelegacionField;

        private string sCveZonaField;

        private string sNombreField;

        private string sRazonSocialField;

        private string sCvePresupuestalField;

        private string sCvePREIField;

        private int iCapacidadField;

        private System.DateTime dFechaInicioField;

        private System.DateTime dHoraEntradaField;

        private System.DateTime dHoraSalidaField;

        private string sDirectoraField;

        private string sDirectoraProfesionField;

        private string sRepresentanteField;

        private string sRepresentanteProfesionField;

        private string sCalleField;

        private string sNumeroExteriorField;

        private string sNumeroInteriorField;

        private string sColoniaField;

        private string sCodigoPostalField;

        private int iCveMunicipioField;

        private int iCveEntidadFederativaField;

        private string sTelefonoD1Field;

        private string sTelefonoD2Field;

        private string sTelefonoEField;

        private string sExtensionField;

        private string sCorreoElectronicoField;

        private string sIncorporacionSEPField;

        private string sRegistroSEPField;

        private string sRegistroJuridicoField;

        private int iCveTipoInmuebleField;

        private int iCveAcreditacionInmuebleField;

        private float fSuperficieTerrenoField;

        private float fSuperficieConstruidaField;

        private float fSuperficieJardinadaField;

        private string sUltimaSalaAseField;

        private string sUltimaSalaDRARONOField;

        private System.DateTime dFechaFinCicloField;

        private short tiEliminadaField;

        private string sTurnosField;

        private string sRFCField;

        private string sDomicilioFiscalField;

        private string sRegistroPatronalField;

        private decimal nCuotaRegularField;

        private decimal nCuotaDiscapacidadField;

        private string sCveLadaUnidadField;

        private string sTelefonoDirectoraField;

        private string sCorreoDirectoraField;

        private string sCveLadaRepresentanteLegalField;

        private string sTelefonoRepresentanteLegalField;

        private string sCorreoRepresentanteLegalField;

        private string sEntreCalleField;

        private string sEsqConCalleField;

        private string sCveLadaDirectoraField;

        private short tiCveEstatusField;

        private int iCapacidadRegularField;

        private int iCapacidadDiscapacidadField;

        private float fTerrenoRegularField;

        private float fTerrenoDiscapacidadField;

        private float fConstruidaRegularField;

        private float fConstruidaDiscapacidadField;

        private float fJardinadaRegularField;

        private float fJardinadaDiscapacidadField;

        private short tiCveNivelField;

        private int iCapacidadAmpliacionField;

        private bool bTerrenoCompartidoField;

        private bool bConstruidaCompartidaField;

        private bool bJardinadaCompartidaField;

        private System.DateTime dSuscripcionField;

        private System.DateTime dContratoInicioField;

        private System.DateTime dContratoFinField;

        private string sObservacionField;

        private int iIdTipoAdjudicacionField;

        private int iCveHistoricoField;

        private string sCveUnidadMedicaField;

        private int iIdTipoPersonaField;

        private string sNombreTitularDelField;

        private string sNombreTitularPresField;

        private string sObservacionFusionField;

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
        
        public string sCveSubdelegacion {
            get {
                return this.sCveSubdelegacionField;
            }
            set {
                this.sCveSubdelegacionField = value;
            }
        }

        public string sSubdelegacion {
            get {
                return this.sSubdelegacionField;
            }
            set {
                this.sSubdelegacionField = value;
            }
        }
        
        public string sCveZona {
            get {
                return this.sCveZonaField;
            }
            set {
                this.sCveZonaField = value;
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
        
        public string sRazonSocial {
            get {
                return this.sRazonSocialField;
            }
            set {
                this.sRazonSocialField = value;
            }
        }
        
        public string sCvePresupuestal {
            get {
                return this.sCvePresupuestalField;
            }
            set {
                this.sCvePresupuestalField = value;
            }
        }
        
        public string sCvePREI {
            get {
                return this.sCvePREIField;
            }
            set {
                this.sCvePREIField = value;
            }
        }
        
        public int iCapacidad {
            get {
                return this.iCapacidadField;
            }
            set {
                this.iCapacidadField = value;
            }
        }
        
        public System.DateTime dFechaInicio {
            get {
                return this.dFechaInicioField;
            }
            set {
                this.dFechaInicioField = value;
            }
        }
        
        public System.DateTime dHoraEntrada {
            get {
                return this.dHoraEntradaField;
            }
            set {
                this.dHoraEntradaField = value;
            }
        }
        
        public System.DateTime dHoraSalida {
            get {
                return this.dHoraSalidaField;
            }
            set {
                this.dHoraSalidaField = value;
            }
        }
        
        public string sDirectora {
            get {
                return this.sDirectoraField;
            }
            set {
                this.sDirectoraField = value;
            }
        }
        
        public string sDirectoraProfesion {
            get {
                return this.sDirectoraProfesionField;
            }
            set {
                this.sDirectoraProfesionField = value;
            }
        }
        
        public string sRepresentante {
            get {
                return this.sRepresentanteField;
            }
            set {
                this.sRepresentanteField = value;
            }
        }
        
        public string sRepresentanteProfesion {
            get {
                return this.sRepresentanteProfesionField;
            }
            set {
                this.sRepresentanteProfesionField = value;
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
        
        public int iCveMunicipio {
            get {
                return this.iCveMunicipioField;
            }
            set {
                this.iCveMunicipioField = value;
            }
        }
        
        public int iCveEntidadFederativa {
            get {
                return this.iCveEntidadFederativaField;
            }
            set {
                this.iCveEntidadFederativaField = value;
            }
        }
        
        public string sTelefonoD1 {
            get {
                return this.sTelefonoD1Field;
            }
            set {
                this.sTelefonoD1Field = value;
            }
        }
        
        public string sTelefonoD2 {
            get {
                return this.sTelefonoD2Field;
            }
            set {
                this.sTelefonoD2Field = value;
            }
        }
        
        public string sTelefonoE {
            get {
                return this.sTelefonoEField;
            }
            set {
                this.sTelefonoEField = value;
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
        
        public string sCorreoElectronico {
            get {
                return this.sCorreoElectronicoField;
            }
            set {
                this.sCorreoElectronicoField = value;
            }
        }
        
        public string sIncorporacionSEP {
            get {
                return this.sIncorporacionSEPField;
            }
            set {
                this.sIncorporacionSEPField = value;
            }
        }
        
        public string sRegistroSEP {
            get {
                return this.sRegistroSEPField;
            }
            set {
                this.sRegistroSEPField = value;
            }
        }
        
        public string sRegistroJuridico {
            get {
                return this.sRegistroJuridicoField;
            }
            set {
                this.sRegistroJuridicoField = value;
            }
        }
        
        public int iCveTipoInmueble {
            get {
                return this.iCveTipoInmuebleField;
            }
            set {
                this.iCveTipoInmuebleField = value;
            }
        }
        
        public int iCveAcreditacionInmueble {
            get {
                return this.iCveAcreditacionInmuebleField;
            }
            set {
                this.iCveAcreditacionInmuebleField = value;
            }
        }
        
        public float fSuperficieTerreno {
            get {
                return this.fSuperficieTerrenoField;
            }
            set {
                this.fSuperficieTerrenoField = value;
            }
        }
        
        public float fSuperficieConstruida {
            get {
                return this.fSuperficieConstruidaField;
            }
            set {
                this.fSuperficieConstruidaField = value;
            }
        }
        
        public float fSuperficieJardinada {
            get {
                return this.fSuperficieJardinadaField;
            }
            set {
                this.fSuperficieJardinadaField = value;
            }
        }
        
        public string sUltimaSalaAse {
            get {
                return this.sUltimaSalaAseField;
            }
            set {
                this.sUltimaSalaAseField = value;
            }
        }
        
        public string sUltimaSalaDRARONO {
            get {
                return this.sUltimaSalaDRARONOField;
            }
            set {
                this.sUltimaSalaDRARONOField = value;
            }
        }
        
        public System.DateTime dFechaFinCiclo {
            get {
                return this.dFechaFinCicloField;
            }
            set {
                this.dFechaFinCicloField = value;
            }
        }
        
        public short tiEliminada {
            get {
                return this.tiEliminadaField;
            }
            set {
                this.tiEliminadaField = value;
            }
        }
        
        public string sTurnos {
            get {
                return this.sTurnosField;
            }
            set {
                this.sTurnosField = value;
            }
        }
        
        public string sRFC {
            get {
                return this.sRFCField;
            }
            set {
                this.sRFCField = value;
            }
        }
        
        public string sDomicilioFiscal {
            get {
                return this.sDomicilioFiscalField;
            }
            set {
                this.sDomicilioFiscalField = value;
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
        
        public decimal nCuotaRegular {
            get {
                return this.nCuotaRegularField;
            }
            set {
                this.nCuotaRegularField = value;
            }
        }
        
        public decimal nCuotaDiscapacidad {
            get {
                return this.nCuotaDiscapacidadField;
            }
            set {
                this.nCuotaDiscapacidadField = value;
            }
        }
        
        public string sCveLadaUnidad {
            get {
                return this.sCveLadaUnidadField;
            }
            set {
                this.sCveLadaUnidadField = value;
            }
        }
        
        public string sTelefonoDirectora {
            get {
                return this.sTelefonoDirectoraField;
            }
            set {
                this.sTelefonoDirectoraField = value;
            }
        }
        
        public string sCorreoDirectora {
            get {
                return this.sCorreoDirectoraField;
            }
            set {
                this.sCorreoDirectoraField = value;
            }
        }
        
        public string sCveLadaRepresentanteLegal {
            get {
                return this.sCveLadaRepresentanteLegalField;
            }
            set {
                this.sCveLadaRepresentanteLegalField = value;
            }
        }
        
        public string sTelefonoRepresentanteLegal {
            get {
                return this.sTelefonoRepresentanteLegalField;
            }
            set {
                this.sTelefonoRepresentanteLegalField = value;
            }
        }
        
        public string sCorreoRepresentanteLegal {
            get {
                return this.sCorreoRepresentanteLegalField;
            }
            set {
                this.sCorreoRepresentanteLegalField = value;
            }
        }
        
        public string sEntreCalle {
            get {
                return this.sEntreCalleField;
            }
            set {
                this.sEntreCalleField = value;
            }
        }
        
        public string sEsqConCalle {
            get {
                return this.sEsqConCalleField;
            }
            set {
                this.sEsqConCalleField = value;
            }
        }
        
        public string sCveLadaDirectora {
            get {
                return this.sCveLadaDirectoraField;
            }
            set {
                this.sCveLadaDirectoraField = value;
            }
        }
        
        public short tiCveEstatus {
            get {
                return this.tiCveEstatusField;
            }
            set {
                this.tiCveEstatusField = value;
            }
        }
        
        public int iCapacidadRegular {
            get {
                return this.iCapacidadRegularField;
            }
            set {
                this.iCapacidadRegularField = value;
            }
        }
        
        public int iCapacidadDiscapacidad {
            get {
                return this.iCapacidadDiscapacidadField;
            }
            set {
                this.iCapacidadDiscapacidadField = value;
            }
        }
        
        public float fTerrenoRegular {
            get {
                return this.fTerrenoRegularField;
            }
            set {
                this.fTerrenoRegularField = value;
            }
        }
        
        public float fTerrenoDiscapacidad {
            get {
                return this.fTerrenoDiscapacidadField;
            }
            set {
                this.fTerrenoDiscapacidadField = value;
            }
        }
        
        public float fConstruidaRegular {
            get {
                return this.fConstruidaRegularField;
            }
            set {
                this.fConstruidaRegularField = value;
            }
        }
        
        public float fConstruidaDiscapacidad {
            get {
                return this.fConstruidaDiscapacidadField;
            }
            set {
                this.fConstruidaDiscapacidadField = value;
            }
        }
        
        public float fJardinadaRegular {
            get {
                return this.fJardinadaRegularField;
            }
            set {
                this.fJardinadaRegularField = value;
            }
        }
        
        public float fJardinadaDiscapacidad {
            get {
                return this.fJardinadaDiscapacidadField;
            }
            set {
                this.fJardinadaDiscapacidadField = value;
            }
        }
        
        public short tiCveNivel {
            get {
                return this.tiCveNivelField;
            }
            set {
                this.tiCveNivelField = value;
            }
        }
        
        public int iCapacidadAmpliacion {
            get {
                return this.iCapacidadAmpliacionField;
            }
            set {
                this.iCapacidadAmpliacionField = value;
            }
        }
        
        public bool bTerrenoCompartido {
            get {
                return this.bTerrenoCompartidoField;
            }
            set {
                this.bTerrenoCompartidoField = value;
            }
        }
        
        public bool bConstruidaCompartida {
            get {
                return this.bConstruidaCompartidaField;
            }
            set {
                this.bConstruidaCompartidaField = value;
            }
        }
        
        public bool bJardinadaCompartida {
            get {
                return this.bJardinadaCompartidaField;
            }
            set {
                this.bJardinadaCompartidaField = value;
            }
        }
        
        public System.DateTime dSuscripcion {
            get {
                return this.dSuscripcionField;
            }
            set {
                this.dSuscripcionField = value;
            }
        }
        
        public System.DateTime dContratoInicio {
            get {
                return this.dContratoInicioField;
            }
            set {
                this.dContratoInicioField = value;
            }
        }
        
        public System.DateTime dContratoFin {
            get {
                return this.dContratoFinField;
            }
            set {
                this.dContratoFinField = value;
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
        
        public int iIdTipoAdjudicacion {
            get {
                return this.iIdTipoAdjudicacionField;
            }
            set {
                this.iIdTipoAdjudicacionField = value;
            }
        }
        
        public int iCveHistorico {
            get {
                return this.iCveHistoricoField;
            }
            set {
                this.iCveHistoricoField = value;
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
        
        public int iIdTipoPersona {
            get {
                return this.iIdTipoPersonaField;
            }
            set {
                this.iIdTipoPersonaField = value;
            }
        }
        
        public string sNombreTitularDel {
            get {
                return this.sNombreTitularDelField;
            }
            set {
                this.sNombreTitularDelField = value;
            }
        }
        
        public string sNombreTitularPres {
            get {
                return this.sNombreTitularPresField;
            }
            set {
                this.sNombreTitularPresField = value;
            }
        }
        
        public string sObservacionFusion {
            get {
                return this.sObservacionFusionField;
            }
            set {
                this.sObservacionFusionField = value;
            }
        }
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class PrioridadSolicitudDto {
        
        private int iIdPrioridadField;

        private string sDescripcionField;

        private int iPrioridadField;

        private int iActivoField;

        public int iIdPrioridad {
            get {
                return this.iIdPrioridadField;
            }
            set {
                this.iIdPrioridadField = value;
            }
        }
        
        public string sDescripcion {
            get {
                return this.sDescripcionField;
            }
            set {
                this.sDescripcionField = value;
            }
        }
        
        public int iPrioridad {
            get {
                return this.iPrioridadField;
            }
            set {
                this.iPrioridadField = value;
            }
        }
        
        public int iActivo {
            get {
                return this.iActivoField;
            }
            set {
                this.iActivoField = value;
            }
        }
    }
}
#pragma warning restore 1591
