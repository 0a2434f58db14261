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
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/timbrado/ZaldaTra.asmx")>
        Public ReadOnly Property GalviRen_net_solberix_timbrado_ZaldaTra() As String
            Get
                Return CType(Me("GalviRen_net_solberix_timbrado_ZaldaTra"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/globo.asmx")>
        Public ReadOnly Property GalviRen_net_azurewebsites_cydaro4_globo() As String
            Get
                Return CType(Me("GalviRen_net_azurewebsites_cydaro4_globo"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/SQLConnection.asmx")>
        Public ReadOnly Property GalviRen_SQLWebConnection_SQLConnection() As String
            Get
                Return CType(Me("GalviRen_SQLWebConnection_SQLConnection"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas0;AccountKey=Sn/qLYFw+pLLyRhjFQw6jC/+X/goO8NTzqrQletxJ/8=;BlobEndpoint=http://127.0.0.1:10000/ventas0;TableEndpoint=http://127.0.0.1:10002/ventas0")>
        Public ReadOnly Property ventas0() As String
            Get
                Return CType(Me("ventas0"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas1;AccountKey=X7xDhqkX3O4cehuWsfNYp0u/vrAnW3rhLUzziEgOuHM=;BlobEndpoint=http://127.0.0.1:10000/ventas1;TableEndpoint=http://127.0.0.1:10002/ventas1")>
        Public ReadOnly Property ventas1() As String
            Get
                Return CType(Me("ventas1"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas2;AccountKey=NEvkN07vm5qH/rzO89lW2Dm813/OppperZELagkhs5E=;BlobEndpoint=http://127.0.0.1:10000/ventas2;TableEndpoint=http://127.0.0.1:10002/ventas2")>
        Public ReadOnly Property ventas2() As String
            Get
                Return CType(Me("ventas2"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas3;AccountKey=uUbtoOXjTYxE8WKDd0Nc42fSiwmOeZjikMb3Kqhn/mc=;BlobEndpoint=http://127.0.0.1:10000/ventas3;TableEndpoint=http://127.0.0.1:10002/ventas3")>
        Public ReadOnly Property ventas3() As String
            Get
                Return CType(Me("ventas3"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas4;AccountKey=T23ktX+HIMjNNC5tDS9ieEwROKcLxp+iiuijp8NfCIU=;BlobEndpoint=http://127.0.0.1:10000/ventas4;TableEndpoint=http://127.0.0.1:10002/ventas4")>
        Public ReadOnly Property ventas4() As String
            Get
                Return CType(Me("ventas4"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas5;AccountKey=56gB9H03Kbg5PAAadDZKTj2NiVKKGf5X+Oleziif8M8=;BlobEndpoint=http://127.0.0.1:10000/ventas5;TableEndpoint=http://127.0.0.1:10002/ventas5")>
        Public ReadOnly Property ventas5() As String
            Get
                Return CType(Me("ventas5"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas6;AccountKey=2ggGD6Y3P1s53ZIKkQDLQry0M60u1d0CXMYhQUyDWgM=;BlobEndpoint=http://127.0.0.1:10000/ventas6;TableEndpoint=http://127.0.0.1:10002/ventas6")>
        Public ReadOnly Property ventas6() As String
            Get
                Return CType(Me("ventas6"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas7;AccountKey=GQOZ70AIoSfpyagsELy8KP6cLIYuLfDxQOxGcOF8Zcc=;BlobEndpoint=http://127.0.0.1:10000/ventas7;TableEndpoint=http://127.0.0.1:10002/ventas7")>
        Public ReadOnly Property ventas7() As String
            Get
                Return CType(Me("ventas7"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas8;AccountKey=SlH7RSlXMlsKgMj6ZEJas9WydykOcKQqU61B8VeKVrc=;BlobEndpoint=http://127.0.0.1:10000/ventas8;TableEndpoint=http://127.0.0.1:10002/ventas8")>
        Public ReadOnly Property ventas8() As String
            Get
                Return CType(Me("ventas8"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=ventas9;AccountKey=zeuTpyXWhrY7aan6E4DZhaJvz97vxulmrjmlYA2DLHY=;BlobEndpoint=http://127.0.0.1:10000/ventas9;TableEndpoint=http://127.0.0.1:10002/ventas9")>
        Public ReadOnly Property ventas9() As String
            Get
                Return CType(Me("ventas9"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=invoicestore;AccountKey=1CT2+3xNF0No71J4enYYwRmIERdWSI3kSX63CrZgPJs=;BlobEndpoint=http://127.0.0.1:10000/invoicestore;TableEndpoint=http://127.0.0.1:10002/invoicestore")>
        Public ReadOnly Property zaldatra() As String
            Get
                Return CType(Me("zaldatra"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DefaultEndpointsProtocol=http;AccountName=busquedas;AccountKey=CbYUc6gPT+x1ksjtc7YNEJLJ7aO5HBOkq0f8nYwDtWk=;BlobEndpoint=http://127.0.0.1:10000/busquedas;TableEndpoint=http://127.0.0.1:10002/busquedas")>
        Public ReadOnly Property busquedas() As String
            Get
                Return CType(Me("busquedas"), String)
            End Get
        End Property
    End Class
End Namespace
