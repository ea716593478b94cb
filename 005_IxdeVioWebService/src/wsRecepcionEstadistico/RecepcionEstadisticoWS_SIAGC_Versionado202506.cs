namespace IxdeVio.Web.Service.wsRecepcionEstadistico {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="RecepcionEstadisticoSoap", Namespace="http://drarono.gob.mx/webservices")]
    public partial class RecepcionEstadistico : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private AutorizacionHeader autorizacionHeaderValueField;
        
        private System.Threading.SendOrPostCallback ObtieneIdProcesoOperationCompleted;
        
        private System.Threading.SendOrPostCallback CancelaProcesoOperationCompleted;
        
        private System.Threading.SendOrPostCallback TerminarProcesoOperationCompleted;
        
        private System.Threading.SendOrPostCallback RecibirReporteEstadisticoOperationCompleted;
        
        private System.Threading.SendOrPostCallback RecibirReporteListaAsistenciaOperationCompleted;
        
        private System.Threading.SendOrPostCallback RecibirReporteIndicadorPersonalOperationCompleted;
        
        private System.Threading.SendOrPostCallback ValidaCertificadoOperationCompleted;
        
        private System.Threading.SendOrPostCallback TiempoServidorOperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;
        
        public RecepcionEstadistico() {
            this.Url = global::IxdeVio.Web.Service.Properties.Settings.Default.IxdeVio_Web_Service_wsRecepcionEstadistico_RecepcionEstadistico;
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

        public event ObtieneIdProcesoCompletedEventHandler ObtieneIdProcesoCompleted;
        
        public event CancelaProcesoCompletedEventHandler CancelaProcesoCompleted;
        
        public event TerminarProcesoCompletedEventHandler TerminarProcesoCompleted;
        
        public event RecibirReporteEstadisticoCompletedEventHandler RecibirReporteEstadisticoCompleted;
        
        public event RecibirReporteListaAsistenciaCompletedEventHandler RecibirReporteListaAsistenciaCompleted;
        
        public event RecibirReporteIndicadorPersonalCompletedEventHandler RecibirReporteIndicadorPersonalCompleted;
        
        public event ValidaCertificadoCompletedEventHandler ValidaCertificadoCompleted;
        
        public event TiempoServidorCompletedEventHandler TiempoServidorCompleted;
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/ObtieneIdProceso", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public ConfirmacionInicioProceso ObtieneIdProceso(int mes, int anio, short suspension, bool porLineaCaptura, string jsonFirma) {
            object[] results = this.Invoke("ObtieneIdProceso", new object[] {
                        mes,
                        anio,
                        suspension,
                        porLineaCaptura,
                        jsonFirma});
            return ((ConfirmacionInicioProceso)(results[0]));
        }
        
        public void ObtieneIdProcesoAsync(int mes, int anio, short suspension, bool porLineaCaptura, string jsonFirma) {
            this.ObtieneIdProcesoAsync(mes, anio, suspension, porLineaCaptura, jsonFirma, null);
        }
        
        public void ObtieneIdProcesoAsync(int mes, int anio, short suspension, bool porLineaCaptura, string jsonFirma, object userState) {
            if ((this.ObtieneIdProcesoOperationCompleted == null)) {
                this.ObtieneIdProcesoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnObtieneIdProcesoOperationCompleted);
            }
            this.InvokeAsync("ObtieneIdProceso", new object[] {
                        mes,
                        anio,
                        suspension,
                        porLineaCaptura,
                        jsonFirma}, this.ObtieneIdProcesoOperationCompleted, userState);
        }
        
        private void OnObtieneIdProcesoOperationCompleted(object arg) {
            if ((this.ObtieneIdProcesoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ObtieneIdProcesoCompleted(this, new ObtieneIdProcesoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/CancelaProceso", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void CancelaProceso(string idProceso, string motivo) {
            this.Invoke("CancelaProceso", new object[] {
                        idProceso,
                        motivo});
        }
        
        public void CancelaProcesoAsync(string idProceso, string motivo) {
            this.CancelaProcesoAsync(idProceso, motivo, null);
        }
        
        public void CancelaProcesoAsync(string idProceso, string motivo, object userState) {
            if ((this.CancelaProcesoOperationCompleted == null)) {
                this.CancelaProcesoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCancelaProcesoOperationCompleted);
            }
            this.InvokeAsync("CancelaProceso", new object[] {
                        idProceso,
                        motivo}, this.CancelaProcesoOperationCompleted, userState);
        }
        
        private void OnCancelaProcesoOperationCompleted(object arg) {
            if ((this.CancelaProcesoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CancelaProcesoCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/TerminarProceso", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void TerminarProceso(string idProceso) {
            this.Invoke("TerminarProceso", new object[] {
                        idProceso});
        }
        
        public void TerminarProcesoAsync(string idProceso) {
            this.TerminarProcesoAsync(idProceso, null);
        }
        
        public void TerminarProcesoAsync(string idProceso, object userState) {
            if ((this.TerminarProcesoOperationCompleted == null)) {
                this.TerminarProcesoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTerminarProcesoOperationCompleted);
            }
            this.InvokeAsync("TerminarProceso", new object[] {
                        idProceso}, this.TerminarProcesoOperationCompleted, userState);
        }
        
        private void OnTerminarProcesoOperationCompleted(object arg) {
            if ((this.TerminarProcesoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TerminarProcesoCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/RecibirReporteEstadistico", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void RecibirReporteEstadistico(ReporteEstadisticoDto[] reporte, string idProceso) {
            this.Invoke("RecibirReporteEstadistico", new object[] {
                        reporte,
                        idProceso});
        }
        
        public void RecibirReporteEstadisticoAsync(ReporteEstadisticoDto[] reporte, string idProceso) {
            this.RecibirReporteEstadisticoAsync(reporte, idProceso, null);
        }
        
        public void RecibirReporteEstadisticoAsync(ReporteEstadisticoDto[] reporte, string idProceso, object userState) {
            if ((this.RecibirReporteEstadisticoOperationCompleted == null)) {
                this.RecibirReporteEstadisticoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRecibirReporteEstadisticoOperationCompleted);
            }
            this.InvokeAsync("RecibirReporteEstadistico", new object[] {
                        reporte,
                        idProceso}, this.RecibirReporteEstadisticoOperationCompleted, userState);
        }
        
        private void OnRecibirReporteEstadisticoOperationCompleted(object arg) {
            if ((this.RecibirReporteEstadisticoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.RecibirReporteEstadisticoCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/RecibirReporteListaAsistencia", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void RecibirReporteListaAsistencia(ListaAsistenciaDto[] reporte, string idProceso) {
            this.Invoke("RecibirReporteListaAsistencia", new object[] {
                        reporte,
                        idProceso});
        }
        
        public void RecibirReporteListaAsistenciaAsync(ListaAsistenciaDto[] reporte, string idProceso) {
            this.RecibirReporteListaAsistenciaAsync(reporte, idProceso, null);
        }
        
        public void RecibirReporteListaAsistenciaAsync(ListaAsistenciaDto[] reporte, string idProceso, object userState) {
            if ((this.RecibirReporteListaAsistenciaOperationCompleted == null)) {
                this.RecibirReporteListaAsistenciaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRecibirReporteListaAsistenciaOperationCompleted);
            }
            this.InvokeAsync("RecibirReporteListaAsistencia", new object[] {
                        reporte,
                        idProceso}, this.RecibirReporteListaAsistenciaOperationCompleted, userState);
        }
        
        private void OnRecibirReporteListaAsistenciaOperationCompleted(object arg) {
            if ((this.RecibirReporteListaAsistenciaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.RecibirReporteListaAsistenciaCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/RecibirReporteIndicadorPersonal", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void RecibirReporteIndicadorPersonal(IndicadorPersonalDto[] reporte, string idProceso) {
            this.Invoke("RecibirReporteIndicadorPersonal", new object[] {
                        reporte,
                        idProceso});
        }
        
        public void RecibirReporteIndicadorPersonalAsync(IndicadorPersonalDto[] reporte, string idProceso) {
            this.RecibirReporteIndicadorPersonalAsync(reporte, idProceso, null);
        }
        
        public void RecibirReporteIndicadorPersonalAsync(IndicadorPersonalDto[] reporte, string idProceso, object userState) {
            if ((this.RecibirReporteIndicadorPersonalOperationCompleted == null)) {
                this.RecibirReporteIndicadorPersonalOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRecibirReporteIndicadorPersonalOperationCompleted);
            }
            this.InvokeAsync("RecibirReporteIndicadorPersonal", new object[] {
                        reporte,
                        idProceso}, this.RecibirReporteIndicadorPersonalOperationCompleted, userState);
        }
        
        private void OnRecibirReporteIndicadorPersonalOperationCompleted(object arg) {
            if ((this.RecibirReporteIndicadorPersonalCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.RecibirReporteIndicadorPersonalCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/ValidaCertificado", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ValidaCertificado(string parametros) {
            object[] results = this.Invoke("ValidaCertificado", new object[] {
                        parametros});
            return ((string)(results[0]));
        }
        
        public void ValidaCertificadoAsync(string parametros) {
            this.ValidaCertificadoAsync(parametros, null);
        }
        
        public void ValidaCertificadoAsync(string parametros, object userState) {
            if ((this.ValidaCertificadoOperationCompleted == null)) {
                this.ValidaCertificadoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnValidaCertificadoOperationCompleted);
            }
            this.InvokeAsync("ValidaCertificado", new object[] {
                        parametros}, this.ValidaCertificadoOperationCompleted, userState);
        }
        
        private void OnValidaCertificadoOperationCompleted(object arg) {
            if ((this.ValidaCertificadoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ValidaCertificadoCompleted(this, new ValidaCertificadoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapEncryptionExtensionAttribute(LogSOAPMessage=true, Encrypt=EncryptMode.Request, SOAPTarget=Target.Header)]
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://drarono.gob.mx/webservices", IsNullable=false)]
    public partial class AutorizacionHeader : System.Web.Services.Protocols.SoapHeader {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public partial class PersonalDto {
        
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
        
        private string sCveNumeroSalaField;
        
        private string sObservacionesField;
        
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
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public partial class AsistenciaPersonalDto {
        
        private System.DateTime dFechaField;
        
        private string sCveNumeroSalaField;
        
        private string sTipoAsistenciaField;
        
        private int iConsecutivoEntradaField;
        
        private string sHoraEntradaField;
        
        private int iConsecutivoSalidaField;
        
        private string sHoraSalidaField;
        
        public System.DateTime dFecha {
            get {
                return this.dFechaField;
            }
            set {
                this.dFechaField = value;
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
        
        public string sTipoAsistencia {
            get {
                return this.sTipoAsistenciaField;
            }
            set {
                this.sTipoAsistenciaField = value;
            }
        }
        
        public int iConsecutivoEntrada {
            get {
                return this.iConsecutivoEntradaField;
            }
            set {
                this.iConsecutivoEntradaField = value;
            }
        }
        
        public string sHoraEntrada {
            get {
                return this.sHoraEntradaField;
            }
            set {
                this.sHoraEntradaField = value;
            }
        }
        
        public int iConsecutivoSalida {
            get {
                return this.iConsecutivoSalidaField;
            }
            set {
                this.iConsecutivoSalidaField = value;
            }
        }
        
        public string sHoraSalida {
            get {
                return this.sHoraSalidaField;
            }
            set {
                this.sHoraSalidaField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1067.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://drarono.gob.mx/webservices")]
    public partial class IndicadorPersonalDto {
        
        private string sCurpField;
        
        private string sNombreCompletoField;
        
        private short siCveCategoriaField;
        
        private string sCveTurnoField;
        
        private string sMesInfoField;
        
        private AsistenciaPersonalDto[] asistenciaField;
        
        private PersonalDto datosGeneralesField;
        
        public string sCurp {
            get {
                return this.sCurpField;
            }
            set {
                this.sCurpField = value;
            }
        }
        
        public string sNombreCompleto {
            get {
                return this.sNombreCompletoField;
            }
            set {
                this.sNombreCompletoField = value;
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
        
        public string sCveTurno {
            get {
                return this.sCveTurnoField;
            }
            set {
                this.sCveTurnoField = value;
            }
        }
        
        public string sMesInfo {
            get {
                return this.sMesInfoField;
            }
            set {
                this.sMesInfoField = value;
            }
        }
        
        public AsistenciaPersonalDto[] Asistencia {
            get {
                return this.asistenciaField;
            }
            set {
                this.asistenciaField = value;
            }
        }
        
        public PersonalDto DatosGenerales {
            get {
                return this.datosGeneralesField;
            }
            set {
                this.datosGeneralesField = value;
            }
        }
    }
}
