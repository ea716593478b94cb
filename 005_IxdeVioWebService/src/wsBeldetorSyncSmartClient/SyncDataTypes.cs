namespace IxdeVio.Web.Service.wsBeldetorSyncSmartClient {
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class PersonalDto : BaseDto {
        
        private string sCurpField;
        
        private string sNssField;
        
        private string sNombreField;
        
        private string sApellidoPaternoField;
        
        private string sApellidoMaternoField;
        
        private string sCveEstadoCivilField;
        
        private string sCalleField;
        
        private string sNumeroExteriorField;
        
        private string sNumeroInteriorField;
        
        private string sCodigoPostalField;
        
        private string sColoniaField;
        
        private short siCveEntidadFederativaField;
        
        private short siCveMunicipioField;
        
        private string sTelefonoField;
        
        private string sTelefonoCelularField;
        
        private string sCorreoElectronicoField;
        
        private short siCveEstadoContratoField;
        
        private short siEstatusField;
        
        private short siCveCategoriaField;
        
        private string sCveNumeroSalaField;
        
        private string sObservacionesField;
        
        private string sCveTurnoField;
        
        public string sCurp {
            get {
                return this.sCurpField;
            }
            set {
                this.sCurpField = value;
            }
        }
        
        public string sNss {
            get {
                return this.sNssField;
            }
            set {
                this.sNssField = value;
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
        
        public string sCveEstadoCivil {
            get {
                return this.sCveEstadoCivilField;
            }
            set {
                this.sCveEstadoCivilField = value;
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
        
        public string sCodigoPostal {
            get {
                return this.sCodigoPostalField;
            }
            set {
                this.sCodigoPostalField = value;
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
        
        public short siCveEntidadFederativa {
            get {
                return this.siCveEntidadFederativaField;
            }
            set {
                this.siCveEntidadFederativaField = value;
            }
        }
        
        public short siCveMunicipio {
            get {
                return this.siCveMunicipioField;
            }
            set {
                this.siCveMunicipioField = value;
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
        
        public string sTelefonoCelular {
            get {
                return this.sTelefonoCelularField;
            }
            set {
                this.sTelefonoCelularField = value;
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
        
        public short siCveEstadoContrato {
            get {
                return this.siCveEstadoContratoField;
            }
            set {
                this.siCveEstadoContratoField = value;
            }
        }
        
        public short siEstatus {
            get {
                return this.siEstatusField;
            }
            set {
                this.siEstatusField = value;
            }
        }
        
        public short siCveCategoria {
            get {
                return this.siCveCategoriaField;
            }
            set {
                this.siCveCategoriaField = value;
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
        
        public string sObservaciones {
            get {
                return this.sObservacionesField;
            }
            set {
                this.sObservacionesField = value;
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
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class SalaNinoDto : BaseDto {
        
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class PersonalSalaDto : BaseDto {
        
        private int iConsecutivoField;
        
        private string sCurpField;
        
        private string sCveNumeroSalaField;
        
        private System.DateTime dFechaInicioField;
        
        private System.DateTime dFechaFinField;
        
        public int iConsecutivo {
            get {
                return this.iConsecutivoField;
            }
            set {
                this.iConsecutivoField = value;
            }
        }
        
        public string sCurp {
            get {
                return this.sCurpField;
            }
            set {
                this.sCurpField = value;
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
        
        public System.DateTime dFechaInicio {
            get {
                return this.dFechaInicioField;
            }
            set {
                this.dFechaInicioField = value;
            }
        }
        
        public System.DateTime dFechaFin {
            get {
                return this.dFechaFinField;
            }
            set {
                this.dFechaFinField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class PersonalIngresoDto : BaseDto {
        
        private string sMesField;
        
        private short siFolioField;
        
        private string sAnioField;
        
        private string sCurpField;
        
        private System.DateTime dFechaIngresoField;
        
        public string sMes {
            get {
                return this.sMesField;
            }
            set {
                this.sMesField = value;
            }
        }
        
        public short siFolio {
            get {
                return this.siFolioField;
            }
            set {
                this.siFolioField = value;
            }
        }
        
        public string sAnio {
            get {
                return this.sAnioField;
            }
            set {
                this.sAnioField = value;
            }
        }
        
        public string sCurp {
            get {
                return this.sCurpField;
            }
            set {
                this.sCurpField = value;
            }
        }
        
        public System.DateTime dFechaIngreso {
            get {
                return this.dFechaIngresoField;
            }
            set {
                this.dFechaIngresoField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class PersonalBajaDto : BaseDto {
        
        private int iConsecutivoField;
        
        private string sCurpField;
        
        private System.DateTime dFechaBajaField;
        
        public int iConsecutivo {
            get {
                return this.iConsecutivoField;
            }
            set {
                this.iConsecutivoField = value;
            }
        }
        
        public string sCurp {
            get {
                return this.sCurpField;
            }
            set {
                this.sCurpField = value;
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
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class NinoDto : BaseDto {
        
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
        
        private byte[] fotoField;
        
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
        
        public byte[] Foto {
            get {
                return this.fotoField;
            }
            set {
                this.fotoField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class IndicadorPersonalSyncDto : BaseDto {
        
        private int iConsecutivoField;
        
        private string sCurpField;
        
        private System.Nullable<System.DateTime> dFechaField;
        
        private string sHoraField;
        
        private System.Nullable<bool> bEsManualField;
        
        public int iConsecutivo {
            get {
                return this.iConsecutivoField;
            }
            set {
                this.iConsecutivoField = value;
            }
        }
        
        public string sCurp {
            get {
                return this.sCurpField;
            }
            set {
                this.sCurpField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> dFecha {
            get {
                return this.dFechaField;
            }
            set {
                this.dFechaField = value;
            }
        }
        
        public string sHora {
            get {
                return this.sHoraField;
            }
            set {
                this.sHoraField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<bool> bEsManual {
            get {
                return this.bEsManualField;
            }
            set {
                this.bEsManualField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class AsistenciaDto : BaseDto {
        
        private int iConsecutivoField;
        
        private System.DateTime dFechaField;
        
        private string sMesIngresoField;
        
        private string sCURPNinoField;
        
        private short iEsManualField;
        
        private string sHoraField;

        private short iCveTipoPersonaField;

        public int iConsecutivo {
            get {
                return this.iConsecutivoField;
            }
            set {
                this.iConsecutivoField = value;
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
        
        public string sMesIngreso {
            get {
                return this.sMesIngresoField;
            }
            set {
                this.sMesIngresoField = value;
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
        
        public short iEsManual {
            get {
                return this.iEsManualField;
            }
            set {
                this.iEsManualField = value;
            }
        }
        
        public string sHora {
            get {
                return this.sHoraField;
            }
            set {
                this.sHoraField = value;
            }
        }

        public short iCveTipoPersona {
            get {
                return this.iCveTipoPersonaField;
            }
            set {
                this.iCveTipoPersonaField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class AseguradoDto : BaseDto {
        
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

        private byte[] fotoField;
        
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
        public byte[] Foto {
            get {
                return this.fotoField;
            }
            set {
                this.fotoField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class ConfigInicialId {
        
        private string configIUField;
        
        private string configPField;

        public string ConfigIU {
            get {
                return this.configIUField;
            }
            set {
                this.configIUField = value;
            }
        }
        
        public string ConfigP {
            get {
                return this.configPField;
            }
            set {
                this.configPField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class UsuarioUnidad {
        
        public string usuario {
            get;
            set;
        }
        
        public string contrasena {
            get;
            set;
        }
        
        public string nombre {
            get;
            set;
        }
        
        public string primerApellido {
            get;
            set;
        }
        
        public string segundoApellido {
            get;
            set;
        }
        
        public string Usuario {
            get {
                return this.usuario;
            }
            set {
                this.usuario = value;
            }
        }
        
        public string Contrasena {
            get {
                return this.contrasena;
            }
            set {
                this.contrasena = value;
            }
        }
        
        public string Nombre {
            get {
                return this.nombre;
            }
            set {
                this.nombre = value;
            }
        }
        
        public string PrimerApellido {
            get {
                return this.primerApellido;
            }
            set {
                this.primerApellido = value;
            }
        }
        
        public string SegundoApellido {
            get {
                return this.segundoApellido;
            }
            set {
                this.segundoApellido = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class VersionCliente {
        
        private string numVersionClienteField;

        public string NumVersionCliente {
            get {
                return this.numVersionClienteField;
            }
            set {
                this.numVersionClienteField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class ResultadoSyncClienteCentral {
        
        private int idBitacoraLocalField;
        
        private string idBitacoraCentralField;
        
        public int IdBitacoraLocal {
            get {
                return this.idBitacoraLocalField;
            }
            set {
                this.idBitacoraLocalField = value;
            }
        }
        
        public string IdBitacoraCentral {
            get {
                return this.idBitacoraCentralField;
            }
            set {
                this.idBitacoraCentralField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class RegistroSync {
        
        private string comandoField;
        
        private string versionField;
        
        public string Comando {
            get {
                return this.comandoField;
            }
            set {
                this.comandoField = value;
            }
        }
        
        public string Version {
            get {
                return this.versionField;
            }
            set {
                this.versionField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class ConteoTablasDto : BaseDto {
        
        private string sNombreTableField;
        
        private int iNumeroRegistrosField;
        
        private int iNumeroRegistrosCentralField;
        
        private bool bEstatusField;
        
        public string NombreTable {
            get {
                return this.sNombreTableField;
            }
            set {
                this.sNombreTableField = value;
            }
        }
        
        public int NumeroRegistros {
            get {
                return this.iNumeroRegistrosField;
            }
            set {
                this.iNumeroRegistrosField = value;
            }
        }
        
        public int NumeroRegistrosCentral {
            get {
                return this.iNumeroRegistrosCentralField;
            }
            set {
                this.iNumeroRegistrosCentralField = value;
            }
        }
        
        public bool Estatus {
            get {
                return this.bEstatusField;
            }
            set {
                this.bEstatusField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.example/webservices")]
    public partial class DatosSync {
        
        private RegistroSync[] registroField;
        
        public RegistroSync[] Registro {
            get {
                return this.registroField;
            }
            set {
                this.registroField = value;
            }
        }
    }
}
