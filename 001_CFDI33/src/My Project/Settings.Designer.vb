Option Strict Off
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/ZaldaTra.asmx")>
        Public ReadOnly Property CFDI33_ZaldaTraTimbrado_ZaldaTra() As String
            Get
                Return CType(Me("CFDI33_ZaldaTraTimbrado_ZaldaTra"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/CancelaCFDService.svc")>
        Public ReadOnly Property CFDI33_satCancelaFactura_CancelaCFDService() As String
            Get
                Return CType(Me("CFDI33_satCancelaFactura_CancelaCFDService"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/storage.asmx")>
        Public ReadOnly Property CFDI33_net_solberix_cfdimobile_storage() As String
            Get
                Return CType(Me("CFDI33_net_solberix_cfdimobile_storage"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/ConsultaCFDIService.svc")>
        Public ReadOnly Property CFDI33_ConsultaSAT_ConsultaCFDIService() As String
            Get
                Return CType(Me("CFDI33_ConsultaSAT_ConsultaCFDIService"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/serverService.asmx")>
        Public ReadOnly Property CFDI33_net_solberix_poscloud1_serverService() As String
            Get
                Return CType(Me("CFDI33_net_solberix_poscloud1_serverService"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/pos.asmx")>
        Public ReadOnly Property GalviRen_net_azurewebsites_cydaro_pos() As String
            Get
                Return CType(Me("GalviRen_net_azurewebsites_cydaro_pos"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/cydaro/ZaldaTra.asmx")>
        Public ReadOnly Property GalviRen_net_azurewebsites_cydaro2_ZaldaTra() As String
            Get
                Return CType(Me("GalviRen_net_azurewebsites_cydaro2_ZaldaTra"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/SQLiteWeb.asmx")>
        Public ReadOnly Property GalviRen_net_solberix_mydata_SQLiteWeb() As String
            Get
                Return CType(Me("GalviRen_net_solberix_mydata_SQLiteWeb"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/wsCorreo.asmx")>
        Public ReadOnly Property GalviRen_com_solberix_wsCorreo() As String
            Get
                Return CType(Me("GalviRen_com_solberix_wsCorreo"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8091/indexes/productossatindex")>
        Public ReadOnly Property CFDI33_productossat_index() As String
            Get
                Return CType(Me("CFDI33_productossat_index"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,1433; Initial Catalog=ZaldaTra;User Id=sa;Password=<DB_PASSWORD>")>
        Public ReadOnly Property CFDI33_ZaldaTra_registros() As String
            Get
                Return CType(Me("CFDI33_ZaldaTra_registros"), String)
            End Get
        End Property
    End Class
End Namespace
