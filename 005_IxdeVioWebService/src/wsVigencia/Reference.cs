namespace IxdeVio.Web.Service.wsVigencia {
    using System;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="VigenciaSoap", Namespace="http://drarono.gob.mx/webservices")]
    public class Vigencia : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private AutorizacionHeader autorizacionHeaderValueField;
        
        private System.Threading.SendOrPostCallback ConsultarVigenciaOperationCompleted;
        
        private System.Threading.SendOrPostCallback ConsultarVigenciaNSSOperationCompleted;
        
        private System.Threading.SendOrPostCallback ObtnerFechaInicioReporteOperationCompleted;
        
        private System.Threading.SendOrPostCallback ActualizarCierreOperationCompleted;
        
        private System.Threading.SendOrPostCallback TiempoServidorOperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;
        
        public Vigencia() {
            this.Url = global::IxdeVio.Web.Service.Properties.Settings.Default.IxdeVio_Web_Service_wsVigencia_Vigencia;
            if ((this.IsLocalFileSystemWebService(this.Url) == true)) {
                this.UseDefaultCredentials = true;
                this.useDefaultCredentialsSetExplicitly = false;
            }
            else {
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public AutorizacionHeader AutorizacionHeaderValue {
            get {
                return this.autorizacionHeaderValueField;
            }
            set {
                this.autorizacionHeaderValueField = value;
            }
        }
        
        public new string Url {
            get {
                return base.Url;
            }
            set {
                if ((((this.IsLocalFileSystemWebService(base.Url) == true) 
                            && (this.useDefaultCredentialsSetExplicitly == false)) 
                            && (this.IsLocalFileSystemWebService(value) == false))) {
                    base.UseDefaultCredentials = false;
                }
                base.Url = value;
            }
        }
        
        public new bool UseDefaultCredentials {
            get {
                return base.UseDefaultCredentials;
            }
            set {
                base.UseDefaultCredentials = value;
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public event ConsultarVigenciaCompletedEventHandler ConsultarVigenciaCompleted;
        
        public event ConsultarVigenciaNSSCompletedEventHandler ConsultarVigenciaNSSCompleted;
        
        public event ObtnerFechaInicioReporteCompletedEventHandler ObtnerFechaInicioReporteCompleted;
        
        public event ActualizarCierreCompletedEventHandler ActualizarCierreCompleted;
        
        public event TiempoServidorCompletedEventHandler TiempoServidorCompleted;
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/ConsultarVigencia", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public ResultadoVigencia ConsultarVigencia(DatosAseguradoDto asegurado) {
            object[] results = this.Invoke("ConsultarVigencia", new object[] {
                        asegurado});
            return ((ResultadoVigencia)(results[0]));
        }
        
        public void ConsultarVigenciaAsync(DatosAseguradoDto asegurado) {
            this.ConsultarVigenciaAsync(asegurado, null);
        }
        
        public void ConsultarVigenciaAsync(DatosAseguradoDto asegurado, object userState) {
            if ((this.ConsultarVigenciaOperationCompleted == null)) {
                this.ConsultarVigenciaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnConsultarVigenciaOperationCompleted);
            }
            this.InvokeAsync("ConsultarVigencia", new object[] {
                        asegurado}, this.ConsultarVigenciaOperationCompleted, userState);
        }
        
        private void OnConsultarVigenciaOperationCompleted(object arg) {
            if ((this.ConsultarVigenciaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ConsultarVigenciaCompleted(this, new ConsultarVigenciaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/ConsultarVigenciaNSS", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public ResultadoVigencia ConsultarVigenciaNSS(DatosAseguradoDto asegurado) {
            object[] results = this.Invoke("ConsultarVigenciaNSS", new object[] {
                        asegurado});
            return ((ResultadoVigencia)(results[0]));
        }
        
        public void ConsultarVigenciaNSSAsync(DatosAseguradoDto asegurado) {
            this.ConsultarVigenciaNSSAsync(asegurado, null);
        }
        
        public void ConsultarVigenciaNSSAsync(DatosAseguradoDto asegurado, object userState) {
            if ((this.ConsultarVigenciaNSSOperationCompleted == null)) {
                this.ConsultarVigenciaNSSOperationCompleted = new System.Threading.SendOrPostCallback(this.OnConsultarVigenciaNSSOperationCompleted);
            }
            this.InvokeAsync("ConsultarVigenciaNSS", new object[] {
                        asegurado}, this.ConsultarVigenciaNSSOperationCompleted, userState);
        }
        
        private void OnConsultarVigenciaNSSOperationCompleted(object arg) {
            if ((this.ConsultarVigenciaNSSCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ConsultarVigenciaNSSCompleted(this, new ConsultarVigenciaNSSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/ObtnerFechaInicioReporte", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.DateTime ObtnerFechaInicioReporte() {
            object[] results = this.Invoke("ObtnerFechaInicioReporte", new object[0]);
            return ((System.DateTime)(results[0]));
        }
        
        public void ObtnerFechaInicioReporteAsync() {
            this.ObtnerFechaInicioReporteAsync(null);
        }
        
        public void ObtnerFechaInicioReporteAsync(object userState) {
            if ((this.ObtnerFechaInicioReporteOperationCompleted == null)) {
                this.ObtnerFechaInicioReporteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnObtnerFechaInicioReporteOperationCompleted);
            }
            this.InvokeAsync("ObtnerFechaInicioReporte", new object[0], this.ObtnerFechaInicioReporteOperationCompleted, userState);
        }
        
        private void OnObtnerFechaInicioReporteOperationCompleted(object arg) {
            if ((this.ObtnerFechaInicioReporteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ObtnerFechaInicioReporteCompleted(this, new ObtnerFechaInicioReporteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/ActualizarCierre", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void ActualizarCierre(VigenciaDerechoCierreRowDto cierre) {
            this.Invoke("ActualizarCierre", new object[] {
                        cierre});
        }
        
        public void ActualizarCierreAsync(VigenciaDerechoCierreRowDto cierre) {
            this.ActualizarCierreAsync(cierre, null);
        }
        
        public void ActualizarCierreAsync(VigenciaDerechoCierreRowDto cierre, object userState) {
            if ((this.ActualizarCierreOperationCompleted == null)) {
                this.ActualizarCierreOperationCompleted = new System.Threading.SendOrPostCallback(this.OnActualizarCierreOperationCompleted);
            }
            this.InvokeAsync("ActualizarCierre", new object[] {
                        cierre}, this.ActualizarCierreOperationCompleted, userState);
        }
        
        private void OnActualizarCierreOperationCompleted(object arg) {
            if ((this.ActualizarCierreCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ActualizarCierreCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/TiempoServidor", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.DateTime TiempoServidor() {
            object[] results = this.Invoke("TiempoServidor", new object[0]);
            return ((System.DateTime)(results[0]));
        }
        
        public void TiempoServidorAsync() {
            this.TiempoServidorAsync(null);
        }
        
        public void TiempoServidorAsync(object userState) {
            if ((this.TiempoServidorOperationCompleted == null)) {
                this.TiempoServidorOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTiempoServidorOperationCompleted);
            }
            this.InvokeAsync("TiempoServidor", new object[0], this.TiempoServidorOperationCompleted, userState);
        }
        
        private void OnTiempoServidorOperationCompleted(object arg) {
            if ((this.TiempoServidorCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TiempoServidorCompleted(this, new TiempoServidorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        public new void CancelAsync(object userState) {
            base.CancelAsync(userState);
        }
        
        private bool IsLocalFileSystemWebService(string url) {
            if (((url == null) 
                        || (url == string.Empty))) {
                return false;
            }
            System.Uri wsUri = new System.Uri(url);
            if (((wsUri.Port >= 1024) 
                        && (string.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) == 0))) {
                return true;
            }
            return false;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class VigenciaDerechoCierreRowDto {
        
        private int periodoField;
        
        private int mesField;
        
        private int anioField;
        
        private bool cerradoField;
        
        private System.DateTime fechaInicioField;
        
        private System.DateTime fechaFinField;
        
        public int Periodo {
            get {
                return this.periodoField;
            }
            set {
                this.periodoField = value;
            }
        }
        
        public int Mes {
            get {
                return this.mesField;
            }
            set {
                this.mesField = value;
            }
        }
        
        public int Anio {
            get {
                return this.anioField;
            }
            set {
                this.anioField = value;
            }
        }
        
        public bool Cerrado {
            get {
                return this.cerradoField;
            }
            set {
                this.cerradoField = value;
            }
        }
        
        public System.DateTime FechaInicio {
            get {
                return this.fechaInicioField;
            }
            set {
                this.fechaInicioField = value;
            }
        }
        
        public System.DateTime FechaFin {
            get {
                return this.fechaFinField;
            }
            set {
                this.fechaFinField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.openuri.org/")]
    public class ResultadoVigencia {
        
        private int tipoMovimientoField;
        
        private string fechaMovimientoField;
        
        private string nombreField;
        
        private string delegacionField;
        
        private string regPatronalField;
        
        public int TipoMovimiento {
            get {
                return this.tipoMovimientoField;
            }
            set {
                this.tipoMovimientoField = value;
            }
        }
        
        public string FechaMovimiento {
            get {
                return this.fechaMovimientoField;
            }
            set {
                this.fechaMovimientoField = value;
            }
        }
        
        public string Nombre {
            get {
                return this.nombreField;
            }
            set {
                this.nombreField = value;
            }
        }
        
        public string Delegacion {
            get {
                return this.delegacionField;
            }
            set {
                this.delegacionField = value;
            }
        }
        
        public string RegPatronal {
            get {
                return this.regPatronalField;
            }
            set {
                this.regPatronalField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class DatosBeneficiario {
        
        private string nombreNinoField;
        
        private string cveNumeroSalaField;
        
        private string cURPNinoField;
        
        private int cveEstatusField;
        
        public string NombreNino {
            get {
                return this.nombreNinoField;
            }
            set {
                this.nombreNinoField = value;
            }
        }
        
        public string CveNumeroSala {
            get {
                return this.cveNumeroSalaField;
            }
            set {
                this.cveNumeroSalaField = value;
            }
        }
        
        public string CURPNino {
            get {
                return this.cURPNinoField;
            }
            set {
                this.cURPNinoField = value;
            }
        }
        
        public int CveEstatus {
            get {
                return this.cveEstatusField;
            }
            set {
                this.cveEstatusField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public class DatosAseguradoDto {
        
        private string nSSField;
        
        private string cURPField;
        
        private string nombreAseguradoField;
        
        private System.Nullable<short> iIdCatTipoTutorField;
        
        private string sMatriculaField;
        
        private System.DateTime dFechaBajaField;
        
        private DatosBeneficiario[] beneficiariosField;
        
        private int periodoField;
        
        private int mesField;
        
        private int anioField;
        
        private string tipoTutorField;
        
        public string NSS {
            get {
                return this.nSSField;
            }
            set {
                this.nSSField = value;
            }
        }
        
        public string CURP {
            get {
                return this.cURPField;
            }
            set {
                this.cURPField = value;
            }
        }
        
        public string NombreAsegurado {
            get {
                return this.nombreAseguradoField;
            }
            set {
                this.nombreAseguradoField = value;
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
        
        public string sMatricula {
            get {
                return this.sMatriculaField;
            }
            set {
                this.sMatriculaField = value;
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
        
        public DatosBeneficiario[] Beneficiarios {
            get {
                return this.beneficiariosField;
            }
            set {
                this.beneficiariosField = value;
            }
        }
        
        public int Periodo {
            get {
                return this.periodoField;
            }
            set {
                this.periodoField = value;
            }
        }
        
        public int Mes {
            get {
                return this.mesField;
            }
            set {
                this.mesField = value;
            }
        }
        
        public int Anio {
            get {
                return this.anioField;
            }
            set {
                this.anioField = value;
            }
        }
        
        public string TipoTutor {
            get {
                return this.tipoTutorField;
            }
            set {
                this.tipoTutorField = value;
            }
        }
    }
}
