namespace FacturaElectronica.Properties {
    
    
    /// <summary>
    /// The part's settings (applicationSettings of the program's config file): the address of the
    /// invoice lookup that FacturaQrClient asks. Without the setting in the config file it is the
    /// electronic-document service on this machine (stubs/ServicioFacturacion).
    /// </summary>
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.0.0.0")]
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
        [global::System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8480/api/Consultas/Factura")]
        public string FacturaElectronica_ConsultasFactura {
            get {
                return ((string)(this["FacturaElectronica_ConsultasFactura"]));
            }
        }
    }
}
