namespace IxdeVio.Web.Service.wsBeldetorSyncSmartClient {
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;
    using System.Web.Services.Protocols;
    using System.ComponentModel;
    using System.Web.Services;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="BeldetorSyncSmartClientSoap", Namespace="http://drarono.gob.mx/webservices")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BaseDto))]
    public class BeldetorSyncSmartClient : System.Web.Services.Protocols.SoapHttpClientProtocol {

        private AutorizacionHeader autorizacionHeaderValueField;

        private System.Threading.SendOrPostCallback SyncUnidadACentralOperationCompleted;

        private System.Threading.SendOrPostCallback SyncCrearCuentaOperationCompleted;

        private System.Threading.SendOrPostCallback SyncCentralAUnidadOperationCompleted;

        private System.Threading.SendOrPostCallback ConfiguracionInicialOperationCompleted;

        private System.Threading.SendOrPostCallback DataUnidadOperationCompleted;

        private System.Threading.SendOrPostCallback DataHistoricoOperationCompleted;

        private System.Threading.SendOrPostCallback PruebaServiciosOperationCompleted;

        private System.Threading.SendOrPostCallback SyncInsertaRegistroOperationCompleted;
        
        private System.Threading.SendOrPostCallback SyncVersionOperationCompleted;

        private System.Threading.SendOrPostCallback SyncAseguradosOperationCompleted;

        private System.Threading.SendOrPostCallback SyncAsistenciasOperationCompleted;

        private System.Threading.SendOrPostCallback SyncIndicadorPersonalOperationCompleted;

        private System.Threading.SendOrPostCallback SyncNinosOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPersonalBajasOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPersonalIngresosOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPersonalSalaOperationCompleted;

        private System.Threading.SendOrPostCallback SyncSalasNinoOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPersonalOperationCompleted;

        private System.Threading.SendOrPostCallback SyncSolicitudOperationCompleted;

        private System.Threading.SendOrPostCallback SyncBajaOperationCompleted;

        private System.Threading.SendOrPostCallback SyncEmpresaAseguradoOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPersonaAutorizadaOperationCompleted;

        private System.Threading.SendOrPostCallback SyncEvDProgramacionNinoExamenOperationCompleted;

        private System.Threading.SendOrPostCallback SyncEvDRespuestaExamenOperationCompleted;

        private System.Threading.SendOrPostCallback SyncAsistenciasPersonalAutOperationCompleted;

        private System.Threading.SendOrPostCallback SyncNinoResponsableOperationCompleted;

        private System.Threading.SendOrPostCallback SyncNinoTallaPesoOperationCompleted;

        private System.Threading.SendOrPostCallback SyncDiscapacidadNinoOperationCompleted;

        private System.Threading.SendOrPostCallback SyncMedioCancelacionOperationCompleted;

        private System.Threading.SendOrPostCallback SyncCartillaVacunacionOperationCompleted;

        private System.Threading.SendOrPostCallback SyncExamenMedicoOperationCompleted;

        private System.Threading.SendOrPostCallback SyncJustificacionOperationCompleted;

        private System.Threading.SendOrPostCallback SyncBitacoraCambioTipoTutorOperationCompleted;

        private System.Threading.SendOrPostCallback SyncBitacoraCierreOperationCompleted;

        private System.Threading.SendOrPostCallback SyncBitacoraEnviosOperationCompleted;

        private System.Threading.SendOrPostCallback SyncCredencialesOperationCompleted;

        private System.Threading.SendOrPostCallback SyncCredencialResponsableOperationCompleted;

        private System.Threading.SendOrPostCallback SyncDocumentosNinoOperationCompleted;

        private System.Threading.SendOrPostCallback SyncDosisOperationCompleted;

        private System.Threading.SendOrPostCallback SyncGruposOperationCompleted;

        private System.Threading.SendOrPostCallback SyncSubdelegacionesOperationCompleted;

        private System.Threading.SendOrPostCallback SyncDictamenMedicoOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPersonalDatosAcademicosOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPersonalDatosComplementaOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPersonalExperienciaProfOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPersonalIdiomasOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_CatProveedorOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_ConcentradoRacionesOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_OrdenCompraOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_OrdenCompra_DetalleOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_MinutaDesarrolladaOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_MinutaDesarrollada_DetalleOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_ControlFrutasMinutaDesarrolladaOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_MovimientosStockOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_StockAlimentos_DetalleOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_CensoOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_Censo_DetalleOperationCompleted;

        private System.Threading.SendOrPostCallback SyncPca_IntercambioTiempoAlimentacionOperationCompleted;

        private System.Threading.SendOrPostCallback TiempoServidorOperationCompleted;

        private System.Threading.SendOrPostCallback SyncEncBajaProgramacionOperationCompleted;

        private System.Threading.SendOrPostCallback SyncEncBajaRespuestaOperationCompleted;

        private bool useDefaultCredentialsSetExplicitly;
        
        public BeldetorSyncSmartClient() {
            this.Url = global::IxdeVio.Web.Service.Properties.Settings.Default.IxdeVio_Web_Service_wsBeldetorSyncSmartClient_BeldetorSyncSmartClient;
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
        
        public event SyncUnidadACentralCompletedEventHandler SyncUnidadACentralCompleted;
        
        public event SyncCrearCuentaCompletedEventHandler SyncCrearCuentaCompleted;
        
        public event SyncCentralAUnidadCompletedEventHandler SyncCentralAUnidadCompleted;

        public event ConfiguracionInicialCompletedEventHandler ConfiguracionInicialCompleted;

        public event DataUnidadCompletedEventHandler DataUnidadCompleted;

        public event DataHistoricoCompletedEventHandler DataHistoricoCompleted;

        public event PruebaServiciosCompletedEventHandler PruebaServiciosCompleted;

        public event System.EventHandler<System.Web.Services.Protocols.InvokeCompletedEventArgs> InsertaRegistroSyncCompleted;

        public event SyncVersionCompletedEventHandler SyncVersionCompleted;

        public event SyncAseguradosCompletedEventHandler SyncAseguradosCompleted;

        public event SyncAsistenciasCompletedEventHandler SyncAsistenciasCompleted;

        public event SyncIndicadorPersonalCompletedEventHandler SyncIndicadorPersonalCompleted;

        public event SyncNinosCompletedEventHandler SyncNinosCompleted;

        public event SyncPersonalBajasCompletedEventHandler SyncPersonalBajasCompleted;

        public event SyncPersonalIngresosCompletedEventHandler SyncPersonalIngresosCompleted;

        public event SyncPersonalSalaCompletedEventHandler SyncPersonalSalaCompleted;

        public event SyncSalasNinoCompletedEventHandler SyncSalasNinoCompleted;

        public event SyncPersonalCompletedEventHandler SyncPersonalCompleted;

        public event SyncSolicitudCompletedEventHandler SyncSolicitudCompleted;

        public event SyncBajaCompletedEventHandler SyncBajaCompleted;

        public event SyncEmpresaAseguradoCompletedEventHandler SyncEmpresaAseguradoCompleted;

        public event SyncPersonaAutorizadaCompletedEventHandler SyncPersonaAutorizadaCompleted;

        public event SyncEvDProgramacionNinoExamenCompletedEventHandler SyncEvDProgramacionNinoExamenCompleted;

        public event SyncEvDRespuestaExamenCompletedEventHandler SyncEvDRespuestaExamenCompleted;

        public event SyncAsistenciasPersonalAutCompletedEventHandler SyncAsistenciasPersonalAutCompleted;

        public event SyncNinoResponsableCompletedEventHandler SyncNinoResponsableCompleted;

        public event SyncNinoTallaPesoCompletedEventHandler SyncNinoTallaPesoCompleted;

        public event SyncDiscapacidadNinoCompletedEventHandler SyncDiscapacidadNinoCompleted;

        public event SyncMedioCancelacionCompletedEventHandler SyncMedioCancelacionCompleted;

        public event SyncCartillaVacunacionCompletedEventHandler SyncCartillaVacunacionCompleted;

        public event SyncExamenMedicoCompletedEventHandler SyncExamenMedicoCompleted;

        public event SyncJustificacionCompletedEventHandler SyncJustificacionCompleted;

        public event SyncBitacoraCambioTipoTutorCompletedEventHandler SyncBitacoraCambioTipoTutorCompleted;

        public event SyncBitacoraCierreCompletedEventHandler SyncBitacoraCierreCompleted;

        public event SyncBitacoraEnviosCompletedEventHandler SyncBitacoraEnviosCompleted;

        public event SyncCredencialesCompletedEventHandler SyncCredencialesCompleted;

        public event SyncCredencialResponsableCompletedEventHandler SyncCredencialResponsableCompleted;

        public event SyncDocumentosNinoCompletedEventHandler SyncDocumentosNinoCompleted;

        public event SyncDosisCompletedEventHandler SyncDosisCompleted;

        public event SyncGruposCompletedEventHandler SyncGruposCompleted;

        public event SyncSubdelegacionesCompletedEventHandler SyncSubdelegacionesCompleted;

        public event SyncDictamenMedicoCompletedEventHandler SyncDictamenMedicoCompleted;

        public event SyncPersonalDatosAcademicosCompletedEventHandler SyncPersonalDatosAcademicosCompleted;

        public event SyncPersonalDatosComplementaCompletedEventHandler SyncPersonalDatosComplementaCompleted;

        public event SyncPersonalExperienciaProfCompletedEventHandler SyncPersonalExperienciaProfCompleted;

        public event SyncPersonalIdiomasCompletedEventHandler SyncPersonalIdiomasCompleted;

        public event SyncPca_CatProveedorCompletedEventHandler SyncPca_CatProveedorCompleted;

        public event SyncPca_ConcentradoRacionesCompletedEventHandler SyncPca_ConcentradoRacionesCompleted;

        public event SyncPca_OrdenCompraCompletedEventHandler SyncPca_OrdenCompraCompleted;

        public event SyncPca_OrdenCompra_DetalleCompletedEventHandler SyncPca_OrdenCompra_DetalleCompleted;

        public event SyncPca_MinutaDesarrolladaCompletedEventHandler SyncPca_MinutaDesarrolladaCompleted;

        public event SyncPca_MinutaDesarrollada_DetalleCompletedEventHandler SyncPca_MinutaDesarrollada_DetalleCompleted;

        public event SyncPca_ControlFrutasMinutaDesarrolladaCompletedEventHandler SyncPca_ControlFrutasMinutaDesarrolladaCompleted;

        public event SyncPca_MovimientosStockCompletedEventHandler SyncPca_MovimientosStockCompleted;

        public event SyncPca_StockAlimentos_DetalleCompletedEventHandler SyncPca_StockAlimentos_DetalleCompleted;

        public event SyncPca_CensoCompletedEventHandler SyncPca_CensoCompleted;

        public event SyncPca_Censo_DetalleCompletedEventHandler SyncPca_Censo_DetalleCompleted;

        public event SyncPca_IntercambioTiempoAlimentacionCompletedEventHandler SyncPca_IntercambioTiempoAlimentacionCompleted;

        public event SyncEncBajaProgramacionCompletedEventHandler SyncEncBajaProgramacionCompleted;

        public event SyncEncBajaRespuestaCompletedEventHandler SyncEncBajaRespuestaCompleted;

        public event TiempoServidorCompletedEventHandler TiempoServidorCompleted;

        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncUnidadACentral", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public ResultadoSyncClienteCentral SyncUnidadACentral(DatosSync DatosActualizar) {
            object[] results = this.Invoke("SyncUnidadACentral", new object[] {
                        DatosActualizar});
            return ((ResultadoSyncClienteCentral)(results[0]));
        }
        
        public void SyncUnidadACentralAsync(DatosSync DatosActualizar) {
            this.SyncUnidadACentralAsync(DatosActualizar, null);
        }
        
        public void SyncUnidadACentralAsync(DatosSync DatosActualizar, object userState) {
            if ((this.SyncUnidadACentralOperationCompleted == null)) {
                this.SyncUnidadACentralOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncUnidadACentralOperationCompleted);
            }
            this.InvokeAsync("SyncUnidadACentral", new object[] {
                        DatosActualizar}, this.SyncUnidadACentralOperationCompleted, userState);
        }
        
        private void OnSyncUnidadACentralOperationCompleted(object arg) {
            if ((this.SyncUnidadACentralCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncUnidadACentralCompleted(this, new SyncUnidadACentralCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncCrearCuenta", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncCrearCuenta(string[] listCrearCuenta) {
            object[] results = this.Invoke("SyncCrearCuenta", new object[] {
                        listCrearCuenta});
            return ((string[])(results[0]));
        }
        
        public void SyncCrearCuentaAsync(string[] listCrearCuenta) {
            this.SyncCrearCuentaAsync(listCrearCuenta, null);
        }
        
        public void SyncCrearCuentaAsync(string[] listCrearCuenta, object userState) {
            if ((this.SyncCrearCuentaOperationCompleted == null)) {
                this.SyncCrearCuentaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncCrearCuentaOperationCompleted);
            }
            this.InvokeAsync("SyncCrearCuenta", new object[] {
                        listCrearCuenta}, this.SyncCrearCuentaOperationCompleted, userState);
        }
        
        private void OnSyncCrearCuentaOperationCompleted(object arg) {
            if ((this.SyncCrearCuentaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncCrearCuentaCompleted(this, new SyncCrearCuentaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncCentralAUnidad", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public DatosSync SyncCentralAUnidad(VersionCliente VersionActual) {
            object[] results = this.Invoke("SyncCentralAUnidad", new object[] {
                        VersionActual});
            return ((DatosSync)(results[0]));
        }
        
        public void SyncCentralAUnidadAsync(VersionCliente VersionActual) {
            this.SyncCentralAUnidadAsync(VersionActual, null);
        }
        
        public void SyncCentralAUnidadAsync(VersionCliente VersionActual, object userState) {
            if ((this.SyncCentralAUnidadOperationCompleted == null)) {
                this.SyncCentralAUnidadOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncCentralAUnidadOperationCompleted);
            }
            this.InvokeAsync("SyncCentralAUnidad", new object[] {
                        VersionActual}, this.SyncCentralAUnidadOperationCompleted, userState);
        }
        
        private void OnSyncCentralAUnidadOperationCompleted(object arg) {
            if ((this.SyncCentralAUnidadCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncCentralAUnidadCompleted(this, new SyncCentralAUnidadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/ConfiguracionInicial", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public System.Data.DataSet ConfiguracionInicial(ConfigInicialId Identifica) {
            object[] results = this.Invoke("ConfiguracionInicial", new object[] {
                        Identifica});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void ConfiguracionInicialAsync(ConfigInicialId Identifica) {
            this.ConfiguracionInicialAsync(Identifica, null);
        }
        
        public void ConfiguracionInicialAsync(ConfigInicialId Identifica, object userState) {
            if ((this.ConfiguracionInicialOperationCompleted == null)) {
                this.ConfiguracionInicialOperationCompleted = new System.Threading.SendOrPostCallback(this.OnConfiguracionInicialOperationCompleted);
            }
            this.InvokeAsync("ConfiguracionInicial", new object[] {
                        Identifica}, this.ConfiguracionInicialOperationCompleted, userState);
        }
        
        private void OnConfiguracionInicialOperationCompleted(object arg) {
            if ((this.ConfiguracionInicialCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ConfiguracionInicialCompleted(this, new ConfiguracionInicialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/DataUnidad", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public System.Data.DataSet DataUnidad() {
            object[] results = this.Invoke("DataUnidad", new object[0]);
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void DataUnidadAsync() {
            this.DataUnidadAsync(null);
        }
        
        public void DataUnidadAsync(object userState) {
            if ((this.DataUnidadOperationCompleted == null)) {
                this.DataUnidadOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDataUnidadOperationCompleted);
            }
            this.InvokeAsync("DataUnidad", new object[0], this.DataUnidadOperationCompleted, userState);
        }
        
        private void OnDataUnidadOperationCompleted(object arg) {
            if ((this.DataUnidadCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.DataUnidadCompleted(this, new DataUnidadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/DataHistorico", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string DataHistorico(System.Data.DataSet DSMov) {
            object[] results = this.Invoke("DataHistorico", new object[] {
                        DSMov});
            return ((string)(results[0]));
        }
        
        public void DataHistoricoAsync(System.Data.DataSet DSMov) {
            this.DataHistoricoAsync(DSMov, null);
        }
        
        public void DataHistoricoAsync(System.Data.DataSet DSMov, object userState) {
            if ((this.DataHistoricoOperationCompleted == null)) {
                this.DataHistoricoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDataHistoricoOperationCompleted);
            }
            this.InvokeAsync("DataHistorico", new object[] {
                        DSMov}, this.DataHistoricoOperationCompleted, userState);
        }
        
        private void OnDataHistoricoOperationCompleted(object arg) {
            if ((this.DataHistoricoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.DataHistoricoCompleted(this, new DataHistoricoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/PruebaServicios", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string PruebaServicios() {
            object[] results = this.Invoke("PruebaServicios", new object[0]);
            return ((string)(results[0]));
        }
        
        public void PruebaServiciosAsync() {
            this.PruebaServiciosAsync(null);
        }
        
        public void PruebaServiciosAsync(object userState) {
            if ((this.PruebaServiciosOperationCompleted == null)) {
                this.PruebaServiciosOperationCompleted = new System.Threading.SendOrPostCallback(this.OnPruebaServiciosOperationCompleted);
            }
            this.InvokeAsync("PruebaServicios", new object[0], this.PruebaServiciosOperationCompleted, userState);
        }
        
        private void OnPruebaServiciosOperationCompleted(object arg) {
            if ((this.PruebaServiciosCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.PruebaServiciosCompleted(this, new PruebaServiciosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/InsertaRegistroSync", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public ConteoTablasDto[] InsertaRegistroSync(ConteoTablasDto[] listConteoTablas) 
		{
            object[] results = this.Invoke("InsertaRegistroSync", new object[] { listConteoTablas});
            return ((ConteoTablasDto[])(results[0]));
        }
        public void InsertaRegistroSyncAsync(ConteoTablasDto[] listConteoTablas) 
		{
            this.InsertaRegistroSyncAsync(listConteoTablas, null);
        }

        public void InsertaRegistroSyncAsync(ConteoTablasDto[] listConteoTablas, object userState) 
		{
            if ((this.SyncInsertaRegistroOperationCompleted == null)) 
			{
                this.SyncInsertaRegistroOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncInsertaRegistroOperationCompleted);
            }
            this.InvokeAsync("InsertaRegistroSync", new object[] { listConteoTablas}, this.SyncInsertaRegistroOperationCompleted, userState);
        }
        private void OnSyncInsertaRegistroOperationCompleted(object arg) 
		{
            if ((this.InsertaRegistroSyncCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.InsertaRegistroSyncCompleted(this, invokeArgs);
            }
        }

        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncVersion", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncVersion(string[] listVersion) {
            object[] results = this.Invoke("SyncVersion", new object[] {
                        listVersion});
            return ((string[])(results[0]));
        }
        
        public void SyncVersionAsync(string[] listVersion) {
            this.SyncVersionAsync(listVersion, null);
        }
        
        public void SyncVersionAsync(string[] listVersion, object userState) {
            if ((this.SyncVersionOperationCompleted == null)) {
                this.SyncVersionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncVersionOperationCompleted);
            }
            this.InvokeAsync("SyncVersion", new object[] {
                        listVersion}, this.SyncVersionOperationCompleted, userState);
        }
        
        private void OnSyncVersionOperationCompleted(object arg) {
            if ((this.SyncVersionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncVersionCompleted(this, new SyncVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncAsegurados", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public AseguradoDto[] SyncAsegurados(AseguradoDto[] listAsegurados) {
            object[] results = this.Invoke("SyncAsegurados", new object[] {
                        listAsegurados});
            return ((AseguradoDto[])(results[0]));
        }
        
        public void SyncAseguradosAsync(AseguradoDto[] listAsegurados) {
            this.SyncAseguradosAsync(listAsegurados, null);
        }
        
        public void SyncAseguradosAsync(AseguradoDto[] listAsegurados, object userState) {
            if ((this.SyncAseguradosOperationCompleted == null)) {
                this.SyncAseguradosOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncAseguradosOperationCompleted);
            }
            this.InvokeAsync("SyncAsegurados", new object[] {
                        listAsegurados}, this.SyncAseguradosOperationCompleted, userState);
        }
        
        private void OnSyncAseguradosOperationCompleted(object arg) {
            if ((this.SyncAseguradosCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncAseguradosCompleted(this, new SyncAseguradosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncAsistencias", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public AsistenciaDto[] SyncAsistencias(AsistenciaDto[] listAsistencias) {
            object[] results = this.Invoke("SyncAsistencias", new object[] {
                        listAsistencias});
            return ((AsistenciaDto[])(results[0]));
        }
        
        public void SyncAsistenciasAsync(AsistenciaDto[] listAsistencias) {
            this.SyncAsistenciasAsync(listAsistencias, null);
        }
        
        public void SyncAsistenciasAsync(AsistenciaDto[] listAsistencias, object userState) {
            if ((this.SyncAsistenciasOperationCompleted == null)) {
                this.SyncAsistenciasOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncAsistenciasOperationCompleted);
            }
            this.InvokeAsync("SyncAsistencias", new object[] {
                        listAsistencias}, this.SyncAsistenciasOperationCompleted, userState);
        }
        
        private void OnSyncAsistenciasOperationCompleted(object arg) {
            if ((this.SyncAsistenciasCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncAsistenciasCompleted(this, new SyncAsistenciasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncIndicadorPersonal", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public IndicadorPersonalSyncDto[] SyncIndicadorPersonal(IndicadorPersonalSyncDto[] listIndicadorPersonal) {
            object[] results = this.Invoke("SyncIndicadorPersonal", new object[] {
                        listIndicadorPersonal});
            return ((IndicadorPersonalSyncDto[])(results[0]));
        }
        
        public void SyncIndicadorPersonalAsync(IndicadorPersonalSyncDto[] listIndicadorPersonal) {
            this.SyncIndicadorPersonalAsync(listIndicadorPersonal, null);
        }
        
        public void SyncIndicadorPersonalAsync(IndicadorPersonalSyncDto[] listIndicadorPersonal, object userState) {
            if ((this.SyncIndicadorPersonalOperationCompleted == null)) {
                this.SyncIndicadorPersonalOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncIndicadorPersonalOperationCompleted);
            }
            this.InvokeAsync("SyncIndicadorPersonal", new object[] {
                        listIndicadorPersonal}, this.SyncIndicadorPersonalOperationCompleted, userState);
        }
        
        private void OnSyncIndicadorPersonalOperationCompleted(object arg) {
            if ((this.SyncIndicadorPersonalCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncIndicadorPersonalCompleted(this, new SyncIndicadorPersonalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncNinos", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public NinoDto[] SyncNinos(NinoDto[] listNinos) {
            object[] results = this.Invoke("SyncNinos", new object[] {
                        listNinos});
            return ((NinoDto[])(results[0]));
        }
        
        public void SyncNinosAsync(NinoDto[] listNinos) {
            this.SyncNinosAsync(listNinos, null);
        }
        
        public void SyncNinosAsync(NinoDto[] listNinos, object userState) {
            if ((this.SyncNinosOperationCompleted == null)) {
                this.SyncNinosOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncNinosOperationCompleted);
            }
            this.InvokeAsync("SyncNinos", new object[] {
                        listNinos}, this.SyncNinosOperationCompleted, userState);
        }
        
        private void OnSyncNinosOperationCompleted(object arg) {
            if ((this.SyncNinosCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncNinosCompleted(this, new SyncNinosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPersonalBajas", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public PersonalBajaDto[] SyncPersonalBajas(PersonalBajaDto[] listPersonalBajas) {
            object[] results = this.Invoke("SyncPersonalBajas", new object[] {
                        listPersonalBajas});
            return ((PersonalBajaDto[])(results[0]));
        }
        
        public void SyncPersonalBajasAsync(PersonalBajaDto[] listPersonalBajas) {
            this.SyncPersonalBajasAsync(listPersonalBajas, null);
        }
        
        public void SyncPersonalBajasAsync(PersonalBajaDto[] listPersonalBajas, object userState) {
            if ((this.SyncPersonalBajasOperationCompleted == null)) {
                this.SyncPersonalBajasOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPersonalBajasOperationCompleted);
            }
            this.InvokeAsync("SyncPersonalBajas", new object[] {
                        listPersonalBajas}, this.SyncPersonalBajasOperationCompleted, userState);
        }
        
        private void OnSyncPersonalBajasOperationCompleted(object arg) {
            if ((this.SyncPersonalBajasCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPersonalBajasCompleted(this, new SyncPersonalBajasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPersonalIngresos", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public PersonalIngresoDto[] SyncPersonalIngresos(PersonalIngresoDto[] listPersonalIngresos) {
            object[] results = this.Invoke("SyncPersonalIngresos", new object[] {
                        listPersonalIngresos});
            return ((PersonalIngresoDto[])(results[0]));
        }
        
        public void SyncPersonalIngresosAsync(PersonalIngresoDto[] listPersonalIngresos) {
            this.SyncPersonalIngresosAsync(listPersonalIngresos, null);
        }
        
        public void SyncPersonalIngresosAsync(PersonalIngresoDto[] listPersonalIngresos, object userState) {
            if ((this.SyncPersonalIngresosOperationCompleted == null)) {
                this.SyncPersonalIngresosOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPersonalIngresosOperationCompleted);
            }
            this.InvokeAsync("SyncPersonalIngresos", new object[] {
                        listPersonalIngresos}, this.SyncPersonalIngresosOperationCompleted, userState);
        }
        
        private void OnSyncPersonalIngresosOperationCompleted(object arg) {
            if ((this.SyncPersonalIngresosCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPersonalIngresosCompleted(this, new SyncPersonalIngresosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPersonalSala", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public PersonalSalaDto[] SyncPersonalSala(PersonalSalaDto[] listPersonalSala) {
            object[] results = this.Invoke("SyncPersonalSala", new object[] {
                        listPersonalSala});
            return ((PersonalSalaDto[])(results[0]));
        }
        
        public void SyncPersonalSalaAsync(PersonalSalaDto[] listPersonalSala) {
            this.SyncPersonalSalaAsync(listPersonalSala, null);
        }
        
        public void SyncPersonalSalaAsync(PersonalSalaDto[] listPersonalSala, object userState) {
            if ((this.SyncPersonalSalaOperationCompleted == null)) {
                this.SyncPersonalSalaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPersonalSalaOperationCompleted);
            }
            this.InvokeAsync("SyncPersonalSala", new object[] {
                        listPersonalSala}, this.SyncPersonalSalaOperationCompleted, userState);
        }
        
        private void OnSyncPersonalSalaOperationCompleted(object arg) {
            if ((this.SyncPersonalSalaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPersonalSalaCompleted(this, new SyncPersonalSalaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncSalasNino", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public SalaNinoDto[] SyncSalasNino(SalaNinoDto[] listSalaNino) {
            object[] results = this.Invoke("SyncSalasNino", new object[] {
                        listSalaNino});
            return ((SalaNinoDto[])(results[0]));
        }
        
        public void SyncSalasNinoAsync(SalaNinoDto[] listSalaNino) {
            this.SyncSalasNinoAsync(listSalaNino, null);
        }
        
        public void SyncSalasNinoAsync(SalaNinoDto[] listSalaNino, object userState) {
            if ((this.SyncSalasNinoOperationCompleted == null)) {
                this.SyncSalasNinoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncSalasNinoOperationCompleted);
            }
            this.InvokeAsync("SyncSalasNino", new object[] {
                        listSalaNino}, this.SyncSalasNinoOperationCompleted, userState);
        }
        
        private void OnSyncSalasNinoOperationCompleted(object arg) {
            if ((this.SyncSalasNinoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncSalasNinoCompleted(this, new SyncSalasNinoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPersonal", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public PersonalDto[] SyncPersonal(PersonalDto[] listPersonal) {
            object[] results = this.Invoke("SyncPersonal", new object[] {
                        listPersonal});
            return ((PersonalDto[])(results[0]));
        }
        
        public void SyncPersonalAsync(PersonalDto[] listPersonal) {
            this.SyncPersonalAsync(listPersonal, null);
        }
        
        public void SyncPersonalAsync(PersonalDto[] listPersonal, object userState) {
            if ((this.SyncPersonalOperationCompleted == null)) {
                this.SyncPersonalOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPersonalOperationCompleted);
            }
            this.InvokeAsync("SyncPersonal", new object[] {
                        listPersonal}, this.SyncPersonalOperationCompleted, userState);
        }
        
        private void OnSyncPersonalOperationCompleted(object arg) {
            if ((this.SyncPersonalCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPersonalCompleted(this, new SyncPersonalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncSolicitud", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public SolicitudDto[] SyncSolicitud(SolicitudDto[] listSolicitud) {
            object[] results = this.Invoke("SyncSolicitud", new object[] {
                        listSolicitud});
            return ((SolicitudDto[])(results[0]));
        }
        
        public void SyncSolicitudAsync(SolicitudDto[] listSolicitud) {
            this.SyncSolicitudAsync(listSolicitud, null);
        }
        
        public void SyncSolicitudAsync(SolicitudDto[] listSolicitud, object userState) {
            if ((this.SyncSolicitudOperationCompleted == null)) {
                this.SyncSolicitudOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncSolicitudOperationCompleted);
            }
            this.InvokeAsync("SyncSolicitud", new object[] {
                        listSolicitud}, this.SyncSolicitudOperationCompleted, userState);
        }
        
        private void OnSyncSolicitudOperationCompleted(object arg) {
            if ((this.SyncSolicitudCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncSolicitudCompleted(this, new SyncSolicitudCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncBaja", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public BajaDto[] SyncBaja(BajaDto[] listBaja) {
            object[] results = this.Invoke("SyncBaja", new object[] {
                        listBaja});
            return ((BajaDto[])(results[0]));
        }
        
        public void SyncBajaAsync(BajaDto[] listBaja) {
            this.SyncBajaAsync(listBaja, null);
        }
        
        public void SyncBajaAsync(BajaDto[] listBaja, object userState) {
            if ((this.SyncBajaOperationCompleted == null)) {
                this.SyncBajaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncBajaOperationCompleted);
            }
            this.InvokeAsync("SyncBaja", new object[] {
                        listBaja}, this.SyncBajaOperationCompleted, userState);
        }
        
        private void OnSyncBajaOperationCompleted(object arg) {
            if ((this.SyncBajaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncBajaCompleted(this, new SyncBajaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncEmpresaAsegurado", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public EmpresaAseguradoDto[] SyncEmpresaAsegurado(EmpresaAseguradoDto[] listEmpresaAsegurado) {
            object[] results = this.Invoke("SyncEmpresaAsegurado", new object[] {
                        listEmpresaAsegurado});
            return ((EmpresaAseguradoDto[])(results[0]));
        }
        
        public void SyncEmpresaAseguradoAsync(EmpresaAseguradoDto[] listEmpresaAsegurado) {
            this.SyncEmpresaAseguradoAsync(listEmpresaAsegurado, null);
        }
        
        public void SyncEmpresaAseguradoAsync(EmpresaAseguradoDto[] listEmpresaAsegurado, object userState) {
            if ((this.SyncEmpresaAseguradoOperationCompleted == null)) {
                this.SyncEmpresaAseguradoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncEmpresaAseguradoOperationCompleted);
            }
            this.InvokeAsync("SyncEmpresaAsegurado", new object[] {
                        listEmpresaAsegurado}, this.SyncEmpresaAseguradoOperationCompleted, userState);
        }
        
        private void OnSyncEmpresaAseguradoOperationCompleted(object arg) {
            if ((this.SyncEmpresaAseguradoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncEmpresaAseguradoCompleted(this, new SyncEmpresaAseguradoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPersonaAutorizada", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public PersonaAutorizadaDto[] SyncPersonaAutorizada(PersonaAutorizadaDto[] listPersonaAutorizada) {
            object[] results = this.Invoke("SyncPersonaAutorizada", new object[] {
                        listPersonaAutorizada});
            return ((PersonaAutorizadaDto[])(results[0]));
        }
        
        public void SyncPersonaAutorizadaAsync(PersonaAutorizadaDto[] listPersonaAutorizada) {
            this.SyncPersonaAutorizadaAsync(listPersonaAutorizada, null);
        }
        
        public void SyncPersonaAutorizadaAsync(PersonaAutorizadaDto[] listPersonaAutorizada, object userState) {
            if ((this.SyncPersonaAutorizadaOperationCompleted == null)) {
                this.SyncPersonaAutorizadaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPersonaAutorizadaOperationCompleted);
            }
            this.InvokeAsync("SyncPersonaAutorizada", new object[] {
                        listPersonaAutorizada}, this.SyncPersonaAutorizadaOperationCompleted, userState);
        }
        
        private void OnSyncPersonaAutorizadaOperationCompleted(object arg) {
            if ((this.SyncPersonaAutorizadaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPersonaAutorizadaCompleted(this, new SyncPersonaAutorizadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncEvDProgramacionNinoExamen", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public EvDProgramacionNinoExamenDto[] SyncEvDProgramacionNinoExamen(EvDProgramacionNinoExamenDto[] listEvDProgramacionNinoExamen) {
            object[] results = this.Invoke("SyncEvDProgramacionNinoExamen", new object[] {
                        listEvDProgramacionNinoExamen});
            return ((EvDProgramacionNinoExamenDto[])(results[0]));
        }
        
        public void SyncEvDProgramacionNinoExamenAsync(EvDProgramacionNinoExamenDto[] listEvDProgramacionNinoExamen) {
            this.SyncEvDProgramacionNinoExamenAsync(listEvDProgramacionNinoExamen, null);
        }
        
        public void SyncEvDProgramacionNinoExamenAsync(EvDProgramacionNinoExamenDto[] listEvDProgramacionNinoExamen, object userState) {
            if ((this.SyncEvDProgramacionNinoExamenOperationCompleted == null)) {
                this.SyncEvDProgramacionNinoExamenOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncEvDProgramacionNinoExamenOperationCompleted);
            }
            this.InvokeAsync("SyncEvDProgramacionNinoExamen", new object[] {
                        listEvDProgramacionNinoExamen}, this.SyncEvDProgramacionNinoExamenOperationCompleted, userState);
        }
        
        private void OnSyncEvDProgramacionNinoExamenOperationCompleted(object arg) {
            if ((this.SyncEvDProgramacionNinoExamenCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncEvDProgramacionNinoExamenCompleted(this, new SyncEvDProgramacionNinoExamenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncEvDRespuestaExamen", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public EvDRespuestaExamenDto[] SyncEvDRespuestaExamen(EvDRespuestaExamenDto[] listEvDRespuestaExamen) {
            object[] results = this.Invoke("SyncEvDRespuestaExamen", new object[] {
                        listEvDRespuestaExamen});
            return ((EvDRespuestaExamenDto[])(results[0]));
        }
        
        public void SyncEvDRespuestaExamenAsync(EvDRespuestaExamenDto[] listEvDRespuestaExamen) {
            this.SyncEvDRespuestaExamenAsync(listEvDRespuestaExamen, null);
        }
        
        public void SyncEvDRespuestaExamenAsync(EvDRespuestaExamenDto[] listEvDRespuestaExamen, object userState) {
            if ((this.SyncEvDRespuestaExamenOperationCompleted == null)) {
                this.SyncEvDRespuestaExamenOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncEvDRespuestaExamenOperationCompleted);
            }
            this.InvokeAsync("SyncEvDRespuestaExamen", new object[] {
                        listEvDRespuestaExamen}, this.SyncEvDRespuestaExamenOperationCompleted, userState);
        }
        
        private void OnSyncEvDRespuestaExamenOperationCompleted(object arg) {
            if ((this.SyncEvDRespuestaExamenCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncEvDRespuestaExamenCompleted(this, new SyncEvDRespuestaExamenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncAsistenciasPersonalAut", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public AsistenciaPersonaAutDto[] SyncAsistenciasPersonalAut(AsistenciaPersonaAutDto[] listAsistenciaPersonaAutDto) {
            object[] results = this.Invoke("SyncAsistenciasPersonalAut", new object[] {
                        listAsistenciaPersonaAutDto});
            return ((AsistenciaPersonaAutDto[])(results[0]));
        }
        
        public void SyncAsistenciasPersonalAutAsync(AsistenciaPersonaAutDto[] listAsistenciaPersonaAutDto) {
            this.SyncAsistenciasPersonalAutAsync(listAsistenciaPersonaAutDto, null);
        }
        
        public void SyncAsistenciasPersonalAutAsync(AsistenciaPersonaAutDto[] listAsistenciaPersonaAutDto, object userState) {
            if ((this.SyncAsistenciasPersonalAutOperationCompleted == null)) {
                this.SyncAsistenciasPersonalAutOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncAsistenciasPersonalAutOperationCompleted);
            }
            this.InvokeAsync("SyncAsistenciasPersonalAut", new object[] {
                        listAsistenciaPersonaAutDto}, this.SyncAsistenciasPersonalAutOperationCompleted, userState);
        }
        
        private void OnSyncAsistenciasPersonalAutOperationCompleted(object arg) {
            if ((this.SyncAsistenciasPersonalAutCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncAsistenciasPersonalAutCompleted(this, new SyncAsistenciasPersonalAutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncNinoResponsable", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public NinoResponsableDto[] SyncNinoResponsable(NinoResponsableDto[] listNinoResponsable) {
            object[] results = this.Invoke("SyncNinoResponsable", new object[] {
                        listNinoResponsable});
            return ((NinoResponsableDto[])(results[0]));
        }
        
        public void SyncNinoResponsableAsync(NinoResponsableDto[] listNinoResponsable) {
            this.SyncNinoResponsableAsync(listNinoResponsable, null);
        }
        
        public void SyncNinoResponsableAsync(NinoResponsableDto[] listNinoResponsable, object userState) {
            if ((this.SyncNinoResponsableOperationCompleted == null)) {
                this.SyncNinoResponsableOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncNinoResponsableOperationCompleted);
            }
            this.InvokeAsync("SyncNinoResponsable", new object[] {
                        listNinoResponsable}, this.SyncNinoResponsableOperationCompleted, userState);
        }
        
        private void OnSyncNinoResponsableOperationCompleted(object arg) {
            if ((this.SyncNinoResponsableCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncNinoResponsableCompleted(this, new SyncNinoResponsableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncNinoTallaPeso", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncNinoTallaPeso(string[] listNinoTallaPesoDto) {
            object[] results = this.Invoke("SyncNinoTallaPeso", new object[] {
                        listNinoTallaPesoDto});
            return ((string[])(results[0]));
        }
        
        public void SyncNinoTallaPesoAsync(string[] listNinoTallaPesoDto) {
            this.SyncNinoTallaPesoAsync(listNinoTallaPesoDto, null);
        }
        
        public void SyncNinoTallaPesoAsync(string[] listNinoTallaPesoDto, object userState) {
            if ((this.SyncNinoTallaPesoOperationCompleted == null)) {
                this.SyncNinoTallaPesoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncNinoTallaPesoOperationCompleted);
            }
            this.InvokeAsync("SyncNinoTallaPeso", new object[] {
                        listNinoTallaPesoDto}, this.SyncNinoTallaPesoOperationCompleted, userState);
        }
        
        private void OnSyncNinoTallaPesoOperationCompleted(object arg) {
            if ((this.SyncNinoTallaPesoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncNinoTallaPesoCompleted(this, new SyncNinoTallaPesoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncDiscapacidadNino", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncDiscapacidadNino(string[] listDiscapacidadNinoDto) {
            object[] results = this.Invoke("SyncDiscapacidadNino", new object[] {
                        listDiscapacidadNinoDto});
            return ((string[])(results[0]));
        }
        
        public void SyncDiscapacidadNinoAsync(string[] listDiscapacidadNinoDto) {
            this.SyncDiscapacidadNinoAsync(listDiscapacidadNinoDto, null);
        }
        
        public void SyncDiscapacidadNinoAsync(string[] listDiscapacidadNinoDto, object userState) {
            if ((this.SyncDiscapacidadNinoOperationCompleted == null)) {
                this.SyncDiscapacidadNinoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncDiscapacidadNinoOperationCompleted);
            }
            this.InvokeAsync("SyncDiscapacidadNino", new object[] {
                        listDiscapacidadNinoDto}, this.SyncDiscapacidadNinoOperationCompleted, userState);
        }
        
        private void OnSyncDiscapacidadNinoOperationCompleted(object arg) {
            if ((this.SyncDiscapacidadNinoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncDiscapacidadNinoCompleted(this, new SyncDiscapacidadNinoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncMedioCancelacion", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncMedioCancelacion(string[] listMedioCancelacionDto) {
            object[] results = this.Invoke("SyncMedioCancelacion", new object[] {
                        listMedioCancelacionDto});
            return ((string[])(results[0]));
        }
        
        public void SyncMedioCancelacionAsync(string[] listMedioCancelacionDto) {
            this.SyncMedioCancelacionAsync(listMedioCancelacionDto, null);
        }
        
        public void SyncMedioCancelacionAsync(string[] listMedioCancelacionDto, object userState) {
            if ((this.SyncMedioCancelacionOperationCompleted == null)) {
                this.SyncMedioCancelacionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncMedioCancelacionOperationCompleted);
            }
            this.InvokeAsync("SyncMedioCancelacion", new object[] {
                        listMedioCancelacionDto}, this.SyncMedioCancelacionOperationCompleted, userState);
        }
        
        private void OnSyncMedioCancelacionOperationCompleted(object arg) {
            if ((this.SyncMedioCancelacionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncMedioCancelacionCompleted(this, new SyncMedioCancelacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncCartillaVacunacion", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncCartillaVacunacion(string[] listCartillaVacunacionDto) {
            object[] results = this.Invoke("SyncCartillaVacunacion", new object[] {
                        listCartillaVacunacionDto});
            return ((string[])(results[0]));
        }
        
        public void SyncCartillaVacunacionAsync(string[] listCartillaVacunacionDto) {
            this.SyncCartillaVacunacionAsync(listCartillaVacunacionDto, null);
        }
        
        public void SyncCartillaVacunacionAsync(string[] listCartillaVacunacionDto, object userState) {
            if ((this.SyncCartillaVacunacionOperationCompleted == null)) {
                this.SyncCartillaVacunacionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncCartillaVacunacionOperationCompleted);
            }
            this.InvokeAsync("SyncCartillaVacunacion", new object[] {
                        listCartillaVacunacionDto}, this.SyncCartillaVacunacionOperationCompleted, userState);
        }
        
        private void OnSyncCartillaVacunacionOperationCompleted(object arg) {
            if ((this.SyncCartillaVacunacionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncCartillaVacunacionCompleted(this, new SyncCartillaVacunacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncExamenMedico", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncExamenMedico(string[] listExamenMedicoDto) {
            object[] results = this.Invoke("SyncExamenMedico", new object[] {
                        listExamenMedicoDto});
            return ((string[])(results[0]));
        }
        
        public void SyncExamenMedicoAsync(string[] listExamenMedicoDto) {
            this.SyncExamenMedicoAsync(listExamenMedicoDto, null);
        }
        
        public void SyncExamenMedicoAsync(string[] listExamenMedicoDto, object userState) {
            if ((this.SyncExamenMedicoOperationCompleted == null)) {
                this.SyncExamenMedicoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncExamenMedicoOperationCompleted);
            }
            this.InvokeAsync("SyncExamenMedico", new object[] {
                        listExamenMedicoDto}, this.SyncExamenMedicoOperationCompleted, userState);
        }
        
        private void OnSyncExamenMedicoOperationCompleted(object arg) {
            if ((this.SyncExamenMedicoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncExamenMedicoCompleted(this, new SyncExamenMedicoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncJustificacion", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncJustificacion(string[] listJustificacion) {
            object[] results = this.Invoke("SyncJustificacion", new object[] {
                        listJustificacion});
            return ((string[])(results[0]));
        }
        
        public void SyncJustificacionAsync(string[] listJustificacion) {
            this.SyncJustificacionAsync(listJustificacion, null);
        }
        
        public void SyncJustificacionAsync(string[] listJustificacion, object userState) {
            if ((this.SyncJustificacionOperationCompleted == null)) {
                this.SyncJustificacionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncJustificacionOperationCompleted);
            }
            this.InvokeAsync("SyncJustificacion", new object[] {
                        listJustificacion}, this.SyncJustificacionOperationCompleted, userState);
        }
        
        private void OnSyncJustificacionOperationCompleted(object arg) {
            if ((this.SyncJustificacionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncJustificacionCompleted(this, new SyncJustificacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncBitacoraCambioTipoTutor", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncBitacoraCambioTipoTutor(string[] listBitacoraCambioTipoTutor) {
            object[] results = this.Invoke("SyncBitacoraCambioTipoTutor", new object[] {
                        listBitacoraCambioTipoTutor});
            return ((string[])(results[0]));
        }
        
        public void SyncBitacoraCambioTipoTutorAsync(string[] listBitacoraCambioTipoTutor) {
            this.SyncBitacoraCambioTipoTutorAsync(listBitacoraCambioTipoTutor, null);
        }
        
        public void SyncBitacoraCambioTipoTutorAsync(string[] listBitacoraCambioTipoTutor, object userState) {
            if ((this.SyncBitacoraCambioTipoTutorOperationCompleted == null)) {
                this.SyncBitacoraCambioTipoTutorOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncBitacoraCambioTipoTutorOperationCompleted);
            }
            this.InvokeAsync("SyncBitacoraCambioTipoTutor", new object[] {
                        listBitacoraCambioTipoTutor}, this.SyncBitacoraCambioTipoTutorOperationCompleted, userState);
        }
        
        private void OnSyncBitacoraCambioTipoTutorOperationCompleted(object arg) {
            if ((this.SyncBitacoraCambioTipoTutorCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncBitacoraCambioTipoTutorCompleted(this, new SyncBitacoraCambioTipoTutorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncBitacoraCierre", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncBitacoraCierre(string[] listBitacoraCierre) {
            object[] results = this.Invoke("SyncBitacoraCierre", new object[] {
                        listBitacoraCierre});
            return ((string[])(results[0]));
        }
        
        public void SyncBitacoraCierreAsync(string[] listBitacoraCierre) {
            this.SyncBitacoraCierreAsync(listBitacoraCierre, null);
        }
        
        public void SyncBitacoraCierreAsync(string[] listBitacoraCierre, object userState) {
            if ((this.SyncBitacoraCierreOperationCompleted == null)) {
                this.SyncBitacoraCierreOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncBitacoraCierreOperationCompleted);
            }
            this.InvokeAsync("SyncBitacoraCierre", new object[] {
                        listBitacoraCierre}, this.SyncBitacoraCierreOperationCompleted, userState);
        }
        
        private void OnSyncBitacoraCierreOperationCompleted(object arg) {
            if ((this.SyncBitacoraCierreCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncBitacoraCierreCompleted(this, new SyncBitacoraCierreCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncBitacoraEnvios", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncBitacoraEnvios(string[] listBitacoraEnvios) {
            object[] results = this.Invoke("SyncBitacoraEnvios", new object[] {
                        listBitacoraEnvios});
            return ((string[])(results[0]));
        }
        
        public void SyncBitacoraEnviosAsync(string[] listBitacoraEnvios) {
            this.SyncBitacoraEnviosAsync(listBitacoraEnvios, null);
        }
        
        public void SyncBitacoraEnviosAsync(string[] listBitacoraEnvios, object userState) {
            if ((this.SyncBitacoraEnviosOperationCompleted == null)) {
                this.SyncBitacoraEnviosOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncBitacoraEnviosOperationCompleted);
            }
            this.InvokeAsync("SyncBitacoraEnvios", new object[] {
                        listBitacoraEnvios}, this.SyncBitacoraEnviosOperationCompleted, userState);
        }
        
        private void OnSyncBitacoraEnviosOperationCompleted(object arg) {
            if ((this.SyncBitacoraEnviosCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncBitacoraEnviosCompleted(this, new SyncBitacoraEnviosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncCredenciales", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncCredenciales(string[] listCredenciales) {
            object[] results = this.Invoke("SyncCredenciales", new object[] {
                        listCredenciales});
            return ((string[])(results[0]));
        }
        
        public void SyncCredencialesAsync(string[] listCredenciales) {
            this.SyncCredencialesAsync(listCredenciales, null);
        }
        
        public void SyncCredencialesAsync(string[] listCredenciales, object userState) {
            if ((this.SyncCredencialesOperationCompleted == null)) {
                this.SyncCredencialesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncCredencialesOperationCompleted);
            }
            this.InvokeAsync("SyncCredenciales", new object[] {
                        listCredenciales}, this.SyncCredencialesOperationCompleted, userState);
        }
        
        private void OnSyncCredencialesOperationCompleted(object arg) {
            if ((this.SyncCredencialesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncCredencialesCompleted(this, new SyncCredencialesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncCredencialResponsable", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncCredencialResponsable(string[] listCredencialResponsable) {
            object[] results = this.Invoke("SyncCredencialResponsable", new object[] {
                        listCredencialResponsable});
            return ((string[])(results[0]));
        }
        
        public void SyncCredencialResponsableAsync(string[] listCredencialResponsable) {
            this.SyncCredencialResponsableAsync(listCredencialResponsable, null);
        }
        
        public void SyncCredencialResponsableAsync(string[] listCredencialResponsable, object userState) {
            if ((this.SyncCredencialResponsableOperationCompleted == null)) {
                this.SyncCredencialResponsableOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncCredencialResponsableOperationCompleted);
            }
            this.InvokeAsync("SyncCredencialResponsable", new object[] {
                        listCredencialResponsable}, this.SyncCredencialResponsableOperationCompleted, userState);
        }
        
        private void OnSyncCredencialResponsableOperationCompleted(object arg) {
            if ((this.SyncCredencialResponsableCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncCredencialResponsableCompleted(this, new SyncCredencialResponsableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncDocumentosNino", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncDocumentosNino(string[] listDocumentosNino) {
            object[] results = this.Invoke("SyncDocumentosNino", new object[] {
                        listDocumentosNino});
            return ((string[])(results[0]));
        }
        
        public void SyncDocumentosNinoAsync(string[] listDocumentosNino) {
            this.SyncDocumentosNinoAsync(listDocumentosNino, null);
        }
        
        public void SyncDocumentosNinoAsync(string[] listDocumentosNino, object userState) {
            if ((this.SyncDocumentosNinoOperationCompleted == null)) {
                this.SyncDocumentosNinoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncDocumentosNinoOperationCompleted);
            }
            this.InvokeAsync("SyncDocumentosNino", new object[] {
                        listDocumentosNino}, this.SyncDocumentosNinoOperationCompleted, userState);
        }
        
        private void OnSyncDocumentosNinoOperationCompleted(object arg) {
            if ((this.SyncDocumentosNinoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncDocumentosNinoCompleted(this, new SyncDocumentosNinoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncDosis", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncDosis(string[] listDosis) {
            object[] results = this.Invoke("SyncDosis", new object[] {
                        listDosis});
            return ((string[])(results[0]));
        }
        
        public void SyncDosisAsync(string[] listDosis) {
            this.SyncDosisAsync(listDosis, null);
        }
        
        public void SyncDosisAsync(string[] listDosis, object userState) {
            if ((this.SyncDosisOperationCompleted == null)) {
                this.SyncDosisOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncDosisOperationCompleted);
            }
            this.InvokeAsync("SyncDosis", new object[] {
                        listDosis}, this.SyncDosisOperationCompleted, userState);
        }
        
        private void OnSyncDosisOperationCompleted(object arg) {
            if ((this.SyncDosisCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncDosisCompleted(this, new SyncDosisCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncGrupos", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncGrupos(string[] listGrupos) {
            object[] results = this.Invoke("SyncGrupos", new object[] {
                        listGrupos});
            return ((string[])(results[0]));
        }
        
        public void SyncGruposAsync(string[] listGrupos) {
            this.SyncGruposAsync(listGrupos, null);
        }
        
        public void SyncGruposAsync(string[] listGrupos, object userState) {
            if ((this.SyncGruposOperationCompleted == null)) {
                this.SyncGruposOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncGruposOperationCompleted);
            }
            this.InvokeAsync("SyncGrupos", new object[] {
                        listGrupos}, this.SyncGruposOperationCompleted, userState);
        }
        
        private void OnSyncGruposOperationCompleted(object arg) {
            if ((this.SyncGruposCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncGruposCompleted(this, new SyncGruposCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncSubdelegaciones", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncSubdelegaciones(string[] listSubdelegaciones) {
            object[] results = this.Invoke("SyncSubdelegaciones", new object[] {
                        listSubdelegaciones});
            return ((string[])(results[0]));
        }
        
        public void SyncSubdelegacionesAsync(string[] listSubdelegaciones) {
            this.SyncSubdelegacionesAsync(listSubdelegaciones, null);
        }
        
        public void SyncSubdelegacionesAsync(string[] listSubdelegaciones, object userState) {
            if ((this.SyncSubdelegacionesOperationCompleted == null)) {
                this.SyncSubdelegacionesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncSubdelegacionesOperationCompleted);
            }
            this.InvokeAsync("SyncSubdelegaciones", new object[] {
                        listSubdelegaciones}, this.SyncSubdelegacionesOperationCompleted, userState);
        }
        
        private void OnSyncSubdelegacionesOperationCompleted(object arg) {
            if ((this.SyncSubdelegacionesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncSubdelegacionesCompleted(this, new SyncSubdelegacionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncDictamenMedico", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncDictamenMedico(string[] listDictamenMedico) {
            object[] results = this.Invoke("SyncDictamenMedico", new object[] {
                        listDictamenMedico});
            return ((string[])(results[0]));
        }
        
        public void SyncDictamenMedicoAsync(string[] listDictamenMedico) {
            this.SyncDictamenMedicoAsync(listDictamenMedico, null);
        }
        
        public void SyncDictamenMedicoAsync(string[] listDictamenMedico, object userState) {
            if ((this.SyncDictamenMedicoOperationCompleted == null)) {
                this.SyncDictamenMedicoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncDictamenMedicoOperationCompleted);
            }
            this.InvokeAsync("SyncDictamenMedico", new object[] {
                        listDictamenMedico}, this.SyncDictamenMedicoOperationCompleted, userState);
        }
        
        private void OnSyncDictamenMedicoOperationCompleted(object arg) {
            if ((this.SyncDictamenMedicoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncDictamenMedicoCompleted(this, new SyncDictamenMedicoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPersonalDatosAcademicos", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPersonalDatosAcademicos(string[] listPersonalDatosAcademicos) {
            object[] results = this.Invoke("SyncPersonalDatosAcademicos", new object[] {
                        listPersonalDatosAcademicos});
            return ((string[])(results[0]));
        }
        
        public void SyncPersonalDatosAcademicosAsync(string[] listPersonalDatosAcademicos) {
            this.SyncPersonalDatosAcademicosAsync(listPersonalDatosAcademicos, null);
        }
        
        public void SyncPersonalDatosAcademicosAsync(string[] listPersonalDatosAcademicos, object userState) {
            if ((this.SyncPersonalDatosAcademicosOperationCompleted == null)) {
                this.SyncPersonalDatosAcademicosOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPersonalDatosAcademicosOperationCompleted);
            }
            this.InvokeAsync("SyncPersonalDatosAcademicos", new object[] {
                        listPersonalDatosAcademicos}, this.SyncPersonalDatosAcademicosOperationCompleted, userState);
        }
        
        private void OnSyncPersonalDatosAcademicosOperationCompleted(object arg) {
            if ((this.SyncPersonalDatosAcademicosCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPersonalDatosAcademicosCompleted(this, new SyncPersonalDatosAcademicosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPersonalDatosComplementa", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPersonalDatosComplementa(string[] listPersonalDatosComplementa) {
            object[] results = this.Invoke("SyncPersonalDatosComplementa", new object[] {
                        listPersonalDatosComplementa});
            return ((string[])(results[0]));
        }
        
        public void SyncPersonalDatosComplementaAsync(string[] listPersonalDatosComplementa) {
            this.SyncPersonalDatosComplementaAsync(listPersonalDatosComplementa, null);
        }
        
        public void SyncPersonalDatosComplementaAsync(string[] listPersonalDatosComplementa, object userState) {
            if ((this.SyncPersonalDatosComplementaOperationCompleted == null)) {
                this.SyncPersonalDatosComplementaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPersonalDatosComplementaOperationCompleted);
            }
            this.InvokeAsync("SyncPersonalDatosComplementa", new object[] {
                        listPersonalDatosComplementa}, this.SyncPersonalDatosComplementaOperationCompleted, userState);
        }
        
        private void OnSyncPersonalDatosComplementaOperationCompleted(object arg) {
            if ((this.SyncPersonalDatosComplementaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPersonalDatosComplementaCompleted(this, new SyncPersonalDatosComplementaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPersonalExperienciaProf", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPersonalExperienciaProf(string[] listPersonalExperienciaProf) {
            object[] results = this.Invoke("SyncPersonalExperienciaProf", new object[] {
                        listPersonalExperienciaProf});
            return ((string[])(results[0]));
        }
        
        public void SyncPersonalExperienciaProfAsync(string[] listPersonalExperienciaProf) {
            this.SyncPersonalExperienciaProfAsync(listPersonalExperienciaProf, null);
        }
        
        public void SyncPersonalExperienciaProfAsync(string[] listPersonalExperienciaProf, object userState) {
            if ((this.SyncPersonalExperienciaProfOperationCompleted == null)) {
                this.SyncPersonalExperienciaProfOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPersonalExperienciaProfOperationCompleted);
            }
            this.InvokeAsync("SyncPersonalExperienciaProf", new object[] {
                        listPersonalExperienciaProf}, this.SyncPersonalExperienciaProfOperationCompleted, userState);
        }
        
        private void OnSyncPersonalExperienciaProfOperationCompleted(object arg) {
            if ((this.SyncPersonalExperienciaProfCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPersonalExperienciaProfCompleted(this, new SyncPersonalExperienciaProfCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPersonalIdiomas", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPersonalIdiomas(string[] listPersonalIdiomas) {
            object[] results = this.Invoke("SyncPersonalIdiomas", new object[] {
                        listPersonalIdiomas});
            return ((string[])(results[0]));
        }
        
        public void SyncPersonalIdiomasAsync(string[] listPersonalIdiomas) {
            this.SyncPersonalIdiomasAsync(listPersonalIdiomas, null);
        }
        
        public void SyncPersonalIdiomasAsync(string[] listPersonalIdiomas, object userState) {
            if ((this.SyncPersonalIdiomasOperationCompleted == null)) {
                this.SyncPersonalIdiomasOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPersonalIdiomasOperationCompleted);
            }
            this.InvokeAsync("SyncPersonalIdiomas", new object[] {
                        listPersonalIdiomas}, this.SyncPersonalIdiomasOperationCompleted, userState);
        }
        
        private void OnSyncPersonalIdiomasOperationCompleted(object arg) {
            if ((this.SyncPersonalIdiomasCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPersonalIdiomasCompleted(this, new SyncPersonalIdiomasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_CatProveedor", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_CatProveedor(string[] listPca_CatProveedorDto) {
            object[] results = this.Invoke("SyncPca_CatProveedor", new object[] {
                        listPca_CatProveedorDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_CatProveedorAsync(string[] listPca_CatProveedorDto) {
            this.SyncPca_CatProveedorAsync(listPca_CatProveedorDto, null);
        }
        
        public void SyncPca_CatProveedorAsync(string[] listPca_CatProveedorDto, object userState) {
            if ((this.SyncPca_CatProveedorOperationCompleted == null)) {
                this.SyncPca_CatProveedorOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_CatProveedorOperationCompleted);
            }
            this.InvokeAsync("SyncPca_CatProveedor", new object[] {
                        listPca_CatProveedorDto}, this.SyncPca_CatProveedorOperationCompleted, userState);
        }
        
        private void OnSyncPca_CatProveedorOperationCompleted(object arg) {
            if ((this.SyncPca_CatProveedorCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_CatProveedorCompleted(this, new SyncPca_CatProveedorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_ConcentradoRaciones", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_ConcentradoRaciones(string[] listPca_ConcentradoRacionesDto) {
            object[] results = this.Invoke("SyncPca_ConcentradoRaciones", new object[] {
                        listPca_ConcentradoRacionesDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_ConcentradoRacionesAsync(string[] listPca_ConcentradoRacionesDto) {
            this.SyncPca_ConcentradoRacionesAsync(listPca_ConcentradoRacionesDto, null);
        }
        
        public void SyncPca_ConcentradoRacionesAsync(string[] listPca_ConcentradoRacionesDto, object userState) {
            if ((this.SyncPca_ConcentradoRacionesOperationCompleted == null)) {
                this.SyncPca_ConcentradoRacionesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_ConcentradoRacionesOperationCompleted);
            }
            this.InvokeAsync("SyncPca_ConcentradoRaciones", new object[] {
                        listPca_ConcentradoRacionesDto}, this.SyncPca_ConcentradoRacionesOperationCompleted, userState);
        }
        
        private void OnSyncPca_ConcentradoRacionesOperationCompleted(object arg) {
            if ((this.SyncPca_ConcentradoRacionesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_ConcentradoRacionesCompleted(this, new SyncPca_ConcentradoRacionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_OrdenCompra", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_OrdenCompra(string[] listPca_OrdenCompraDto) {
            object[] results = this.Invoke("SyncPca_OrdenCompra", new object[] {
                        listPca_OrdenCompraDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_OrdenCompraAsync(string[] listPca_OrdenCompraDto) {
            this.SyncPca_OrdenCompraAsync(listPca_OrdenCompraDto, null);
        }
        
        public void SyncPca_OrdenCompraAsync(string[] listPca_OrdenCompraDto, object userState) {
            if ((this.SyncPca_OrdenCompraOperationCompleted == null)) {
                this.SyncPca_OrdenCompraOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_OrdenCompraOperationCompleted);
            }
            this.InvokeAsync("SyncPca_OrdenCompra", new object[] {
                        listPca_OrdenCompraDto}, this.SyncPca_OrdenCompraOperationCompleted, userState);
        }
        
        private void OnSyncPca_OrdenCompraOperationCompleted(object arg) {
            if ((this.SyncPca_OrdenCompraCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_OrdenCompraCompleted(this, new SyncPca_OrdenCompraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_OrdenCompra_Detalle", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_OrdenCompra_Detalle(string[] listPca_OrdenCompra_DetalleDto) {
            object[] results = this.Invoke("SyncPca_OrdenCompra_Detalle", new object[] {
                        listPca_OrdenCompra_DetalleDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_OrdenCompra_DetalleAsync(string[] listPca_OrdenCompra_DetalleDto) {
            this.SyncPca_OrdenCompra_DetalleAsync(listPca_OrdenCompra_DetalleDto, null);
        }
        
        public void SyncPca_OrdenCompra_DetalleAsync(string[] listPca_OrdenCompra_DetalleDto, object userState) {
            if ((this.SyncPca_OrdenCompra_DetalleOperationCompleted == null)) {
                this.SyncPca_OrdenCompra_DetalleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_OrdenCompra_DetalleOperationCompleted);
            }
            this.InvokeAsync("SyncPca_OrdenCompra_Detalle", new object[] {
                        listPca_OrdenCompra_DetalleDto}, this.SyncPca_OrdenCompra_DetalleOperationCompleted, userState);
        }
        
        private void OnSyncPca_OrdenCompra_DetalleOperationCompleted(object arg) {
            if ((this.SyncPca_OrdenCompra_DetalleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_OrdenCompra_DetalleCompleted(this, new SyncPca_OrdenCompra_DetalleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_MinutaDesarrollada", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_MinutaDesarrollada(string[] listPca_MinutaDesarrolladaDto) {
            object[] results = this.Invoke("SyncPca_MinutaDesarrollada", new object[] {
                        listPca_MinutaDesarrolladaDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_MinutaDesarrolladaAsync(string[] listPca_MinutaDesarrolladaDto) {
            this.SyncPca_MinutaDesarrolladaAsync(listPca_MinutaDesarrolladaDto, null);
        }
        
        public void SyncPca_MinutaDesarrolladaAsync(string[] listPca_MinutaDesarrolladaDto, object userState) {
            if ((this.SyncPca_MinutaDesarrolladaOperationCompleted == null)) {
                this.SyncPca_MinutaDesarrolladaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_MinutaDesarrolladaOperationCompleted);
            }
            this.InvokeAsync("SyncPca_MinutaDesarrollada", new object[] {
                        listPca_MinutaDesarrolladaDto}, this.SyncPca_MinutaDesarrolladaOperationCompleted, userState);
        }
        
        private void OnSyncPca_MinutaDesarrolladaOperationCompleted(object arg) {
            if ((this.SyncPca_MinutaDesarrolladaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_MinutaDesarrolladaCompleted(this, new SyncPca_MinutaDesarrolladaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_MinutaDesarrollada_Detalle", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_MinutaDesarrollada_Detalle(string[] listPca_MinutaDesarrollada_DetalleDto) {
            object[] results = this.Invoke("SyncPca_MinutaDesarrollada_Detalle", new object[] {
                        listPca_MinutaDesarrollada_DetalleDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_MinutaDesarrollada_DetalleAsync(string[] listPca_MinutaDesarrollada_DetalleDto) {
            this.SyncPca_MinutaDesarrollada_DetalleAsync(listPca_MinutaDesarrollada_DetalleDto, null);
        }
        
        public void SyncPca_MinutaDesarrollada_DetalleAsync(string[] listPca_MinutaDesarrollada_DetalleDto, object userState) {
            if ((this.SyncPca_MinutaDesarrollada_DetalleOperationCompleted == null)) {
                this.SyncPca_MinutaDesarrollada_DetalleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_MinutaDesarrollada_DetalleOperationCompleted);
            }
            this.InvokeAsync("SyncPca_MinutaDesarrollada_Detalle", new object[] {
                        listPca_MinutaDesarrollada_DetalleDto}, this.SyncPca_MinutaDesarrollada_DetalleOperationCompleted, userState);
        }
        
        private void OnSyncPca_MinutaDesarrollada_DetalleOperationCompleted(object arg) {
            if ((this.SyncPca_MinutaDesarrollada_DetalleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_MinutaDesarrollada_DetalleCompleted(this, new SyncPca_MinutaDesarrollada_DetalleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_ControlFrutasMinutaDesarrollada", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_ControlFrutasMinutaDesarrollada(string[] listPca_ControlFrutasMinutaDesarrolladaDto) {
            object[] results = this.Invoke("SyncPca_ControlFrutasMinutaDesarrollada", new object[] {
                        listPca_ControlFrutasMinutaDesarrolladaDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_ControlFrutasMinutaDesarrolladaAsync(string[] listPca_ControlFrutasMinutaDesarrolladaDto) {
            this.SyncPca_ControlFrutasMinutaDesarrolladaAsync(listPca_ControlFrutasMinutaDesarrolladaDto, null);
        }
        
        public void SyncPca_ControlFrutasMinutaDesarrolladaAsync(string[] listPca_ControlFrutasMinutaDesarrolladaDto, object userState) {
            if ((this.SyncPca_ControlFrutasMinutaDesarrolladaOperationCompleted == null)) {
                this.SyncPca_ControlFrutasMinutaDesarrolladaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_ControlFrutasMinutaDesarrolladaOperationCompleted);
            }
            this.InvokeAsync("SyncPca_ControlFrutasMinutaDesarrollada", new object[] {
                        listPca_ControlFrutasMinutaDesarrolladaDto}, this.SyncPca_ControlFrutasMinutaDesarrolladaOperationCompleted, userState);
        }
        
        private void OnSyncPca_ControlFrutasMinutaDesarrolladaOperationCompleted(object arg) {
            if ((this.SyncPca_ControlFrutasMinutaDesarrolladaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_ControlFrutasMinutaDesarrolladaCompleted(this, new SyncPca_ControlFrutasMinutaDesarrolladaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_MovimientosStock", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_MovimientosStock(string[] listPca_MovimientosStockDto) {
            object[] results = this.Invoke("SyncPca_MovimientosStock", new object[] {
                        listPca_MovimientosStockDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_MovimientosStockAsync(string[] listPca_MovimientosStockDto) {
            this.SyncPca_MovimientosStockAsync(listPca_MovimientosStockDto, null);
        }
        
        public void SyncPca_MovimientosStockAsync(string[] listPca_MovimientosStockDto, object userState) {
            if ((this.SyncPca_MovimientosStockOperationCompleted == null)) {
                this.SyncPca_MovimientosStockOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_MovimientosStockOperationCompleted);
            }
            this.InvokeAsync("SyncPca_MovimientosStock", new object[] {
                        listPca_MovimientosStockDto}, this.SyncPca_MovimientosStockOperationCompleted, userState);
        }
        
        private void OnSyncPca_MovimientosStockOperationCompleted(object arg) {
            if ((this.SyncPca_MovimientosStockCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_MovimientosStockCompleted(this, new SyncPca_MovimientosStockCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_StockAlimentos_Detalle", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_StockAlimentos_Detalle(string[] listPca_StockAlimentos_DetalleDto) {
            object[] results = this.Invoke("SyncPca_StockAlimentos_Detalle", new object[] {
                        listPca_StockAlimentos_DetalleDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_StockAlimentos_DetalleAsync(string[] listPca_StockAlimentos_DetalleDto) {
            this.SyncPca_StockAlimentos_DetalleAsync(listPca_StockAlimentos_DetalleDto, null);
        }
        
        public void SyncPca_StockAlimentos_DetalleAsync(string[] listPca_StockAlimentos_DetalleDto, object userState) {
            if ((this.SyncPca_StockAlimentos_DetalleOperationCompleted == null)) {
                this.SyncPca_StockAlimentos_DetalleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_StockAlimentos_DetalleOperationCompleted);
            }
            this.InvokeAsync("SyncPca_StockAlimentos_Detalle", new object[] {
                        listPca_StockAlimentos_DetalleDto}, this.SyncPca_StockAlimentos_DetalleOperationCompleted, userState);
        }
        
        private void OnSyncPca_StockAlimentos_DetalleOperationCompleted(object arg) {
            if ((this.SyncPca_StockAlimentos_DetalleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_StockAlimentos_DetalleCompleted(this, new SyncPca_StockAlimentos_DetalleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_Censo", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_Censo(string[] listPca_CensoDto) {
            object[] results = this.Invoke("SyncPca_Censo", new object[] {
                        listPca_CensoDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_CensoAsync(string[] listPca_CensoDto) {
            this.SyncPca_CensoAsync(listPca_CensoDto, null);
        }
        
        public void SyncPca_CensoAsync(string[] listPca_CensoDto, object userState) {
            if ((this.SyncPca_CensoOperationCompleted == null)) {
                this.SyncPca_CensoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_CensoOperationCompleted);
            }
            this.InvokeAsync("SyncPca_Censo", new object[] {
                        listPca_CensoDto}, this.SyncPca_CensoOperationCompleted, userState);
        }
        
        private void OnSyncPca_CensoOperationCompleted(object arg) {
            if ((this.SyncPca_CensoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_CensoCompleted(this, new SyncPca_CensoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_Censo_Detalle", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_Censo_Detalle(string[] listPca_Censo_DetalleDto) {
            object[] results = this.Invoke("SyncPca_Censo_Detalle", new object[] {
                        listPca_Censo_DetalleDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_Censo_DetalleAsync(string[] listPca_Censo_DetalleDto) {
            this.SyncPca_Censo_DetalleAsync(listPca_Censo_DetalleDto, null);
        }
        
        public void SyncPca_Censo_DetalleAsync(string[] listPca_Censo_DetalleDto, object userState) {
            if ((this.SyncPca_Censo_DetalleOperationCompleted == null)) {
                this.SyncPca_Censo_DetalleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_Censo_DetalleOperationCompleted);
            }
            this.InvokeAsync("SyncPca_Censo_Detalle", new object[] {
                        listPca_Censo_DetalleDto}, this.SyncPca_Censo_DetalleOperationCompleted, userState);
        }
        
        private void OnSyncPca_Censo_DetalleOperationCompleted(object arg) {
            if ((this.SyncPca_Censo_DetalleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_Censo_DetalleCompleted(this, new SyncPca_Censo_DetalleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncPca_IntercambioTiempoAlimentacion", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncPca_IntercambioTiempoAlimentacion(string[] listPca_IntercambioTiempoAlimentacionDto) {
            object[] results = this.Invoke("SyncPca_IntercambioTiempoAlimentacion", new object[] {
                        listPca_IntercambioTiempoAlimentacionDto});
            return ((string[])(results[0]));
        }
        
        public void SyncPca_IntercambioTiempoAlimentacionAsync(string[] listPca_IntercambioTiempoAlimentacionDto) {
            this.SyncPca_IntercambioTiempoAlimentacionAsync(listPca_IntercambioTiempoAlimentacionDto, null);
        }
        
        public void SyncPca_IntercambioTiempoAlimentacionAsync(string[] listPca_IntercambioTiempoAlimentacionDto, object userState) {
            if ((this.SyncPca_IntercambioTiempoAlimentacionOperationCompleted == null)) {
                this.SyncPca_IntercambioTiempoAlimentacionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncPca_IntercambioTiempoAlimentacionOperationCompleted);
            }
            this.InvokeAsync("SyncPca_IntercambioTiempoAlimentacion", new object[] {
                        listPca_IntercambioTiempoAlimentacionDto}, this.SyncPca_IntercambioTiempoAlimentacionOperationCompleted, userState);
        }
        
        private void OnSyncPca_IntercambioTiempoAlimentacionOperationCompleted(object arg) {
            if ((this.SyncPca_IntercambioTiempoAlimentacionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncPca_IntercambioTiempoAlimentacionCompleted(this, new SyncPca_IntercambioTiempoAlimentacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/TiempoServidor", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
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
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncEncBajaProgramacion", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncEncBajaProgramacion(string[] listEncBajaProgramacionDto) {
            object[] results = this.Invoke("SyncEncBajaProgramacion", new object[] {
                        listEncBajaProgramacionDto});
            return ((string[])(results[0]));
        }
        
        public void SyncEncBajaProgramacionAsync(string[] listEncBajaProgramacionDto) {
            this.SyncEncBajaProgramacionAsync(listEncBajaProgramacionDto, null);
        }
        
        public void SyncEncBajaProgramacionAsync(string[] listEncBajaProgramacionDto, object userState) {
            if ((this.SyncEncBajaProgramacionOperationCompleted == null)) {
                this.SyncEncBajaProgramacionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncEncBajaProgramacionOperationCompleted);
            }
            this.InvokeAsync("SyncEncBajaProgramacion", new object[] {
                        listEncBajaProgramacionDto}, this.SyncEncBajaProgramacionOperationCompleted, userState);
        }
        
        private void OnSyncEncBajaProgramacionOperationCompleted(object arg) {
            if ((this.SyncEncBajaProgramacionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncEncBajaProgramacionCompleted(this, new SyncEncBajaProgramacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("AutorizacionHeaderValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drarono.gob.mx/webservices/SyncEncBajaRespuesta", RequestNamespace="http://drarono.gob.mx/webservices", ResponseNamespace="http://drarono.gob.mx/webservices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [SoapEncryptionExtensionAttribute(LogSOAPMessage = true, Encrypt = EncryptMode.Request, SOAPTarget = Target.Header)]
        public string[] SyncEncBajaRespuesta(string[] listEncBajaRespuestaDto) {
            object[] results = this.Invoke("SyncEncBajaRespuesta", new object[] {
                        listEncBajaRespuestaDto});
            return ((string[])(results[0]));
        }
        
        public void SyncEncBajaRespuestaAsync(string[] listEncBajaRespuestaDto) {
            this.SyncEncBajaRespuestaAsync(listEncBajaRespuestaDto, null);
        }
        
        public void SyncEncBajaRespuestaAsync(string[] listEncBajaRespuestaDto, object userState) {
            if ((this.SyncEncBajaRespuestaOperationCompleted == null)) {
                this.SyncEncBajaRespuestaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSyncEncBajaRespuestaOperationCompleted);
            }
            this.InvokeAsync("SyncEncBajaRespuesta", new object[] {
                        listEncBajaRespuestaDto}, this.SyncEncBajaRespuestaOperationCompleted, userState);
        }
        
        private void OnSyncEncBajaRespuestaOperationCompleted(object arg) {
            if ((this.SyncEncBajaRespuestaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SyncEncBajaRespuestaCompleted(this, new SyncEncBajaRespuestaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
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
