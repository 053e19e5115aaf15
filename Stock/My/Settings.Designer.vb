Namespace My

    ''' <summary>
    ''' The program's settings (Stock.exe.config, applicationSettings): the address of the DataScan
    ''' document service that Stock.DataScanWebReference.DataScanWebService calls. Without the
    ''' setting in the config file it is the service on this machine.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8080/DataScanWebService/ServiceEJB")>  _
        Public ReadOnly Property Stock_DataScanWebReference_DataScanWebService() As String
            Get
                Return CType(Me("Stock_DataScanWebReference_DataScanWebService"), String)
            End Get
        End Property
    End Class
End Namespace
