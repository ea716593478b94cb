namespace IxdeVio.Web.Service.wsInscripcion {
    using System.Diagnostics;
    using System.Web.Services;
    using System.Xml.Serialization;
    using IxdeVio.Web.Service.Properties;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="InscripcionSoap", Namespace="http://services.example/webservices")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BaseDto))]
    public class Inscripcion : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private AutorizacionHeader autorizacionHeaderValueField;

        private System.Threading.SendOrPostCallback RecibirDisponibilidadSalasOperationCompleted;

        private System.Threading.SendOrPostCallback RecibeBajaUnidadOperationCompleted;

        private System.Threading.SendOrPostCallback DescargaSolicitudesOperationCompleted;

        private System.Threading.SendOrPostCallback ConsultaBecarioOperationCompleted;

        private System.Threading.SendOrPostCallback ConfirmaSolicitudDescargadaOperationCompleted;

        private System.Threading.SendOrPostCallback ObtenerSolicitudesNinoOperationCompleted;

        private System.Threading.SendOrPostCallback ReubicacionMenorInscritoOperationCompleted;

        private System.Threading.SendOrPostCallback ReubicacionDerivadoQuejaOperationCompleted;

        private System.Threading.SendOrPostCallback ReubicacionSolicitudTramiteOperationCompleted;

        private System.Threading.SendOrPostCallback SalasDisponibilidadLugaresOperationCompleted;

        private System.Threading.SendOrPostCallback ObtenerSolicitudesNinoBajasOperationCompleted;

        private System.Threading.SendOrPostCallback EnviaCorreoSolicitudTramiteInscripcionOperationCompleted;

        private System.Threading.SendOrPostCallback EnviaCorreoLiberaEspacioSalaOperationCompleted;

        private System.Threading.SendOrPostCallback RegistrarEnvioCorreoBitacoraOperationCompleted;

        private System.Threading.SendOrPostCallback TiempoServidorOperationCompleted;

        private bool useDefaultCredentialsSetExplicitly;
        
        public Inscripcion() {
            this.Url = global::IxdeVio.Web.Service.Properties.Settings.Default.IxdeVio_Web_Service_wsInscripcion_Inscripcion;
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
        
        public event RecibirDisponibilidadSalasCompletedEventHandler RecibirDisponibilidadSalasCompleted;
        
        public event RecibeBajaUnidadCompletedEventHandler RecibeBajaUnidadCompleted;
        
        public event DescargaSolicitudesCompletedEventHandler DescargaSolicitudesCompleted;
        
        public event ConsultaBecarioCompletedEventHandler ConsultaBecarioCompleted;
        
        public event ConfirmaSolicitudDescargadaCompletedEventHandler ConfirmaSolicitudDescargadaCompleted;
        
        public event ObtenerSolicitudesNinoCompletedEventHandler ObtenerSolicitudesNinoCompleted;
        
        public event ReubicacionMenorInscritoCompletedEventHandler ReubicacionMenorInscritoCompleted;
        
        public event ReubicacionDerivadoQuejaCompletedEventHandler ReubicacionDerivadoQuejaCompleted;
        
        public event ReubicacionSolicitudTramiteCompletedEventHandler ReubicacionSolicitudTramiteCompleted;
        
        public event SalasDisponibilidadLugaresCompletedEventHandler SalasDisponibilidadLugaresCompleted;
        
        public event ObtenerSolicitudesNinoBajasCompletedEventHandler ObtenerSolicitudesNinoBajasCompleted;
        
        public event EnviaCorreoSolicitudTramiteInscripcionCompletedEventHandler EnviaCorreoSolicitudTramiteInscripcionCompleted;
        
        public event EnviaCorreoLiberaEspacioSalaCompletedEventHandler EnviaCorreoLiberaEspacioSalaCompleted;
        
        public event RegistrarEnvioCorreoBitacoraCompletedEventHandler RegistrarEnvioCorreoBitacoraCompleted;
        
        public event TiempoServidorCompletedEventHandler TiempoServidorCompleted;

        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/RecibirDisponibilidadSalas", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public void RecibirDisponibilidadSalas(ListaSalaDisponibilidadDto[] reporte) {
            this.Invoke("RecibirDisponibilidadSalas", new object[] {
                        reporte});
        }
        
        public void RecibirDisponibilidadSalasAsync(ListaSalaDisponibilidadDto[] reporte) {
            this.RecibirDisponibilidadSalasAsync(reporte, null);
        }
        
        public void RecibirDisponibilidadSalasAsync(ListaSalaDisponibilidadDto[] reporte, object userState) {
            if ((this.RecibirDisponibilidadSalasOperationCompleted == null)) {
                this.RecibirDisponibilidadSalasOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRecibirDisponibilidadSalasOperationCompleted);
            }
            this.InvokeAsync("RecibirDisponibilidadSalas", new object[] {
                        reporte}, this.RecibirDisponibilidadSalasOperationCompleted, userState);
        }
        
        private void OnRecibirDisponibilidadSalasOperationCompleted(object arg) {
            if ((this.RecibirDisponibilidadSalasCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.RecibirDisponibilidadSalasCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/RecibeBajaUnidad", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool RecibeBajaUnidad(BajaDto baja, NinoDto nino, SalaNinoDto sala, AseguradoDto asegurado, EmpresaAseguradoDto empresa) {
            object[] results = this.Invoke("RecibeBajaUnidad", new object[] {
                        baja,
                        nino,
                        sala,
                        asegurado,
                        empresa});
            return ((bool)(results[0]));
        }
        
        public void RecibeBajaUnidadAsync(BajaDto baja, NinoDto nino, SalaNinoDto sala, AseguradoDto asegurado, EmpresaAseguradoDto empresa) {
            this.RecibeBajaUnidadAsync(baja, nino, sala, asegurado, empresa, null);
        }
        
        public void RecibeBajaUnidadAsync(BajaDto baja, NinoDto nino, SalaNinoDto sala, AseguradoDto asegurado, EmpresaAseguradoDto empresa, object userState) {
            if ((this.RecibeBajaUnidadOperationCompleted == null)) {
                this.RecibeBajaUnidadOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRecibeBajaUnidadOperationCompleted);
            }
            this.InvokeAsync("RecibeBajaUnidad", new object[] {
                        baja,
                        nino,
                        sala,
                        asegurado,
                        empresa}, this.RecibeBajaUnidadOperationCompleted, userState);
        }
        
        private void OnRecibeBajaUnidadOperationCompleted(object arg) {
            if ((this.RecibeBajaUnidadCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.RecibeBajaUnidadCompleted(this, new RecibeBajaUnidadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/DescargaSolicitudes", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public SolicitudDto[] DescargaSolicitudes() {
            object[] results = this.Invoke("DescargaSolicitudes", new object[0]);
            return ((SolicitudDto[])(results[0]));
        }
        
        public void DescargaSolicitudesAsync() {
            this.DescargaSolicitudesAsync(null);
        }
        
        public void DescargaSolicitudesAsync(object userState) {
            if ((this.DescargaSolicitudesOperationCompleted == null)) {
                this.DescargaSolicitudesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDescargaSolicitudesOperationCompleted);
            }
            this.InvokeAsync("DescargaSolicitudes", new object[0], this.DescargaSolicitudesOperationCompleted, userState);
        }
        
        private void OnDescargaSolicitudesOperationCompleted(object arg) {
            if ((this.DescargaSolicitudesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.DescargaSolicitudesCompleted(this, new DescargaSolicitudesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/ConsultaBecario", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool ConsultaBecario(AseguradoDto aseDto, EmpresaAseguradoDto empDto, out string NSSBec, out bool Existe) {
            object[] results = this.Invoke("ConsultaBecario", new object[] {
                        aseDto,
                        empDto});
            NSSBec = ((string)(results[1]));
            Existe = ((bool)(results[2]));
            return ((bool)(results[0]));
        }
        
        public void ConsultaBecarioAsync(AseguradoDto aseDto, EmpresaAseguradoDto empDto) {
            this.ConsultaBecarioAsync(aseDto, empDto, null);
        }
        
        public void ConsultaBecarioAsync(AseguradoDto aseDto, EmpresaAseguradoDto empDto, object userState) {
            if ((this.ConsultaBecarioOperationCompleted == null)) {
                this.ConsultaBecarioOperationCompleted = new System.Threading.SendOrPostCallback(this.OnConsultaBecarioOperationCompleted);
            }
            this.InvokeAsync("ConsultaBecario", new object[] {
                        aseDto,
                        empDto}, this.ConsultaBecarioOperationCompleted, userState);
        }
        
        private void OnConsultaBecarioOperationCompleted(object arg) {
            if ((this.ConsultaBecarioCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ConsultaBecarioCompleted(this, new ConsultaBecarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/ConfirmaSolicitudDescargada", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool ConfirmaSolicitudDescargada(SolicitudDto[] listSolDesc) {
            object[] results = this.Invoke("ConfirmaSolicitudDescargada", new object[] {
                        listSolDesc});
            return ((bool)(results[0]));
        }
        
        public void ConfirmaSolicitudDescargadaAsync(SolicitudDto[] listSolDesc) {
            this.ConfirmaSolicitudDescargadaAsync(listSolDesc, null);
        }
        
        public void ConfirmaSolicitudDescargadaAsync(SolicitudDto[] listSolDesc, object userState) {
            if ((this.ConfirmaSolicitudDescargadaOperationCompleted == null)) {
                this.ConfirmaSolicitudDescargadaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnConfirmaSolicitudDescargadaOperationCompleted);
            }
            this.InvokeAsync("ConfirmaSolicitudDescargada", new object[] {
                        listSolDesc}, this.ConfirmaSolicitudDescargadaOperationCompleted, userState);
        }
        
        private void OnConfirmaSolicitudDescargadaOperationCompleted(object arg) {
            if ((this.ConfirmaSolicitudDescargadaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ConfirmaSolicitudDescargadaCompleted(this, new ConfirmaSolicitudDescargadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/ObtenerSolicitudesNino", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public SolicitudDto[] ObtenerSolicitudesNino(string sCURPNino) {
            object[] results = this.Invoke("ObtenerSolicitudesNino", new object[] {
                        sCURPNino});
            return ((SolicitudDto[])(results[0]));
        }
        
        public void ObtenerSolicitudesNinoAsync(string sCURPNino) {
            this.ObtenerSolicitudesNinoAsync(sCURPNino, null);
        }
        
        public void ObtenerSolicitudesNinoAsync(string sCURPNino, object userState) {
            if ((this.ObtenerSolicitudesNinoOperationCompleted == null)) {
                this.ObtenerSolicitudesNinoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnObtenerSolicitudesNinoOperationCompleted);
            }
            this.InvokeAsync("ObtenerSolicitudesNino", new object[] {
                        sCURPNino}, this.ObtenerSolicitudesNinoOperationCompleted, userState);
        }
        
        private void OnObtenerSolicitudesNinoOperationCompleted(object arg) {
            if ((this.ObtenerSolicitudesNinoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ObtenerSolicitudesNinoCompleted(this, new ObtenerSolicitudesNinoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/ReubicacionMenorInscrito", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool ReubicacionMenorInscrito(string cCURPNino) {
            object[] results = this.Invoke("ReubicacionMenorInscrito", new object[] {
                        cCURPNino});
            return ((bool)(results[0]));
        }
        
        public void ReubicacionMenorInscritoAsync(string cCURPNino) {
            this.ReubicacionMenorInscritoAsync(cCURPNino, null);
        }
        
        public void ReubicacionMenorInscritoAsync(string cCURPNino, object userState) {
            if ((this.ReubicacionMenorInscritoOperationCompleted == null)) {
                this.ReubicacionMenorInscritoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnReubicacionMenorInscritoOperationCompleted);
            }
            this.InvokeAsync("ReubicacionMenorInscrito", new object[] {
                        cCURPNino}, this.ReubicacionMenorInscritoOperationCompleted, userState);
        }
        
        private void OnReubicacionMenorInscritoOperationCompleted(object arg) {
            if ((this.ReubicacionMenorInscritoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ReubicacionMenorInscritoCompleted(this, new ReubicacionMenorInscritoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/ReubicacionDerivadoQueja", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool ReubicacionDerivadoQueja(string cCURPNino) {
            object[] results = this.Invoke("ReubicacionDerivadoQueja", new object[] {
                        cCURPNino});
            return ((bool)(results[0]));
        }
        
        public void ReubicacionDerivadoQuejaAsync(string cCURPNino) {
            this.ReubicacionDerivadoQuejaAsync(cCURPNino, null);
        }
        
        public void ReubicacionDerivadoQuejaAsync(string cCURPNino, object userState) {
            if ((this.ReubicacionDerivadoQuejaOperationCompleted == null)) {
                this.ReubicacionDerivadoQuejaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnReubicacionDerivadoQuejaOperationCompleted);
            }
            this.InvokeAsync("ReubicacionDerivadoQueja", new object[] {
                        cCURPNino}, this.ReubicacionDerivadoQuejaOperationCompleted, userState);
        }
        
        private void OnReubicacionDerivadoQuejaOperationCompleted(object arg) {
            if ((this.ReubicacionDerivadoQuejaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ReubicacionDerivadoQuejaCompleted(this, new ReubicacionDerivadoQuejaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/ReubicacionSolicitudTramite", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool ReubicacionSolicitudTramite(string cCURPNino) {
            object[] results = this.Invoke("ReubicacionSolicitudTramite", new object[] {
                        cCURPNino});
            return ((bool)(results[0]));
        }
        
        public void ReubicacionSolicitudTramiteAsync(string cCURPNino) {
            this.ReubicacionSolicitudTramiteAsync(cCURPNino, null);
        }
        
        public void ReubicacionSolicitudTramiteAsync(string cCURPNino, object userState) {
            if ((this.ReubicacionSolicitudTramiteOperationCompleted == null)) {
                this.ReubicacionSolicitudTramiteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnReubicacionSolicitudTramiteOperationCompleted);
            }
            this.InvokeAsync("ReubicacionSolicitudTramite", new object[] {
                        cCURPNino}, this.ReubicacionSolicitudTramiteOperationCompleted, userState);
        }
        
        private void OnReubicacionSolicitudTramiteOperationCompleted(object arg) {
            if ((this.ReubicacionSolicitudTramiteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ReubicacionSolicitudTramiteCompleted(this, new ReubicacionSolicitudTramiteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/SalasDisponibilidadLugares", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool SalasDisponibilidadLugares(SalaDto[] listSalaDto) {
            object[] results = this.Invoke("SalasDisponibilidadLugares", new object[] {
                        listSalaDto});
            return ((bool)(results[0]));
        }
        
        public void SalasDisponibilidadLugaresAsync(SalaDto[] listSalaDto) {
            this.SalasDisponibilidadLugaresAsync(listSalaDto, null);
        }
        
        public void SalasDisponibilidadLugaresAsync(SalaDto[] listSalaDto, object userState) {
            if ((this.SalasDisponibilidadLugaresOperationCompleted == null)) {
                this.SalasDisponibilidadLugaresOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSalasDisponibilidadLugaresOperationCompleted);
            }
            this.InvokeAsync("SalasDisponibilidadLugares", new object[] {
                        listSalaDto}, this.SalasDisponibilidadLugaresOperationCompleted, userState);
        }
        
        private void OnSalasDisponibilidadLugaresOperationCompleted(object arg) {
            if ((this.SalasDisponibilidadLugaresCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SalasDisponibilidadLugaresCompleted(this, new SalasDisponibilidadLugaresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/ObtenerSolicitudesNinoBajas", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public SolicitudDto[] ObtenerSolicitudesNinoBajas(string sCURPNino) {
            object[] results = this.Invoke("ObtenerSolicitudesNinoBajas", new object[] {
                        sCURPNino});
            return ((SolicitudDto[])(results[0]));
        }
        
        public void ObtenerSolicitudesNinoBajasAsync(string sCURPNino) {
            this.ObtenerSolicitudesNinoBajasAsync(sCURPNino, null);
        }
        
        public void ObtenerSolicitudesNinoBajasAsync(string sCURPNino, object userState) {
            if ((this.ObtenerSolicitudesNinoBajasOperationCompleted == null)) {
                this.ObtenerSolicitudesNinoBajasOperationCompleted = new System.Threading.SendOrPostCallback(this.OnObtenerSolicitudesNinoBajasOperationCompleted);
            }
            this.InvokeAsync("ObtenerSolicitudesNinoBajas", new object[] {
                        sCURPNino}, this.ObtenerSolicitudesNinoBajasOperationCompleted, userState);
        }
        
        private void OnObtenerSolicitudesNinoBajasOperationCompleted(object arg) {
            if ((this.ObtenerSolicitudesNinoBajasCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ObtenerSolicitudesNinoBajasCompleted(this, new ObtenerSolicitudesNinoBajasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/EnviaCorreoSolicitudTramiteInscripcion", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool EnviaCorreoSolicitudTramiteInscripcion(int tipoCorreo, SolicitudDto dtoSolicitud) {
            object[] results = this.Invoke("EnviaCorreoSolicitudTramiteInscripcion", new object[] {
                        tipoCorreo,
                        dtoSolicitud});
            return ((bool)(results[0]));
        }
        
        public void EnviaCorreoSolicitudTramiteInscripcionAsync(int tipoCorreo, SolicitudDto dtoSolicitud) {
            this.EnviaCorreoSolicitudTramiteInscripcionAsync(tipoCorreo, dtoSolicitud, null);
        }
        
        public void EnviaCorreoSolicitudTramiteInscripcionAsync(int tipoCorreo, SolicitudDto dtoSolicitud, object userState) {
            if ((this.EnviaCorreoSolicitudTramiteInscripcionOperationCompleted == null)) {
                this.EnviaCorreoSolicitudTramiteInscripcionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnEnviaCorreoSolicitudTramiteInscripcionOperationCompleted);
            }
            this.InvokeAsync("EnviaCorreoSolicitudTramiteInscripcion", new object[] {
                        tipoCorreo,
                        dtoSolicitud}, this.EnviaCorreoSolicitudTramiteInscripcionOperationCompleted, userState);
        }
        
        private void OnEnviaCorreoSolicitudTramiteInscripcionOperationCompleted(object arg) {
            if ((this.EnviaCorreoSolicitudTramiteInscripcionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.EnviaCorreoSolicitudTramiteInscripcionCompleted(this, new EnviaCorreoSolicitudTramiteInscripcionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/EnviaCorreoLiberaEspacioSala", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool EnviaCorreoLiberaEspacioSala(SolicitudDto[] listCorreoDisp) {
            object[] results = this.Invoke("EnviaCorreoLiberaEspacioSala", new object[] {
                        listCorreoDisp});
            return ((bool)(results[0]));
        }
        
        public void EnviaCorreoLiberaEspacioSalaAsync(SolicitudDto[] listCorreoDisp) {
            this.EnviaCorreoLiberaEspacioSalaAsync(listCorreoDisp, null);
        }
        
        public void EnviaCorreoLiberaEspacioSalaAsync(SolicitudDto[] listCorreoDisp, object userState) {
            if ((this.EnviaCorreoLiberaEspacioSalaOperationCompleted == null)) {
                this.EnviaCorreoLiberaEspacioSalaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnEnviaCorreoLiberaEspacioSalaOperationCompleted);
            }
            this.InvokeAsync("EnviaCorreoLiberaEspacioSala", new object[] {
                        listCorreoDisp}, this.EnviaCorreoLiberaEspacioSalaOperationCompleted, userState);
        }
        
        private void OnEnviaCorreoLiberaEspacioSalaOperationCompleted(object arg) {
            if ((this.EnviaCorreoLiberaEspacioSalaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.EnviaCorreoLiberaEspacioSalaCompleted(this, new EnviaCorreoLiberaEspacioSalaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/RegistrarEnvioCorreoBitacora", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtension(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public bool RegistrarEnvioCorreoBitacora(EnvioCorreoBitacoraDto envioCorreoBitacoraDto) {
            object[] results = this.Invoke("RegistrarEnvioCorreoBitacora", new object[] {
                        envioCorreoBitacoraDto});
            return ((bool)(results[0]));
        }
        
        public void RegistrarEnvioCorreoBitacoraAsync(EnvioCorreoBitacoraDto envioCorreoBitacoraDto) {
            this.RegistrarEnvioCorreoBitacoraAsync(envioCorreoBitacoraDto, null);
        }
        
        public void RegistrarEnvioCorreoBitacoraAsync(EnvioCorreoBitacoraDto envioCorreoBitacoraDto, object userState) {
            if ((this.RegistrarEnvioCorreoBitacoraOperationCompleted == null)) {
                this.RegistrarEnvioCorreoBitacoraOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRegistrarEnvioCorreoBitacoraOperationCompleted);
            }
            this.InvokeAsync("RegistrarEnvioCorreoBitacora", new object[] {
                        envioCorreoBitacoraDto}, this.RegistrarEnvioCorreoBitacoraOperationCompleted, userState);
        }
        
        private void OnRegistrarEnvioCorreoBitacoraOperationCompleted(object arg) {
            if ((this.RegistrarEnvioCorreoBitacoraCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.RegistrarEnvioCorreoBitacoraCompleted(this, new RegistrarEnvioCorreoBitacoraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.example/webservices/TiempoServidor", RequestNamespace="http://services.example/webservices", ResponseNamespace="http://services.example/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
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
}
