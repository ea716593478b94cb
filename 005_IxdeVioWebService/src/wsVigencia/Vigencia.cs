namespace IxdeVio.Web.Service.wsVigencia {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="VigenciaSoap", Namespace="http://drarono.gob.mx/webservices")]
    public partial class Vigencia : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private AutorizacionHeader autorizacionHeaderValueField;
        
        private System.Threading.SendOrPostCallback ConsultarVigenciaOperationCompleted;
        
        private System.Threading.SendOrPostCallback ConsultarVigenciaNSSOperationCompleted;
        
        private System.Threading.SendOrPostCallback ObtnerFechaInicioReporteOperationCompleted;
        
        private System.Threading.SendOrPostCallback ActualizarCierreOperationCompleted;
        
        private System.Threading.SendOrPostCallback TiempoServidorOperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;
        
        public Vigencia() {
            this.Url = "http://localhost/SIAGC_WS/Vigencia.asmx";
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public partial class AutorizacionHeader : System.Web.Services.Protocols.SoapHeader {
        
        private string nombreUsuarioField;
        
        private string passwordField;
        
        public string nombreUsuario {
            get {
                return this.nombreUsuarioField;
            }
            set {
                this.nombreUsuarioField = value;
            }
        }
        
        public string password {
            get {
                return this.passwordField;
            }
            set {
                this.passwordField = value;
            }
        }
    }
}
