namespace IxdeVio.Web.Service.Properties {
    
    
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "14.0.0.0")]
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase {
        
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));
        
        public static Settings Default {
            get {
                return defaultInstance;
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/SIAGC_WS/RecepcionEstadistico.asmx")]
        public string IxdeVio_Web_Service_wsRecepcionEstadistico_RecepcionEstadistico {
            get {
                return ((string)(this["IxdeVio_Web_Service_wsRecepcionEstadistico_RecepcionEstadistico"]));
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/SIAGC_WS/BeldetorSyncSmartClient.ASMX")]
        public string IxdeVio_Web_Service_wsBeldetorSyncSmartClient_BeldetorSyncSmartClient {
            get {
                return ((string)(this["IxdeVio_Web_Service_wsBeldetorSyncSmartClient_BeldetorSyncSmartClient"]));
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/SIAGC_WS/Vigencia.asmx")]
        public string IxdeVio_Web_Service_wsVigencia_Vigencia {
            get {
                return ((string)(this["IxdeVio_Web_Service_wsVigencia_Vigencia"]));
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8090/SIAGC_WS/Inscripcion.asmx")]
        public string IxdeVio_Web_Service_wsInscripcion_Inscripcion {
            get {
                return ((string)(this["IxdeVio_Web_Service_wsInscripcion_Inscripcion"]));
            }
        }
    }
}
