' Wraps one Stimulsoft report for a COM host. Each instance owns a single StiReport: a template is
' loaded from a file or a Base64 string, then fed data and variables, then shown, printed,
' designed or exported to PDF. Most public methods return "Ok." on success or the exception text
' instead of throwing, so callers must compare the returned string. A shared AssemblyResolve
' handler finds the report library beside this assembly. ReportQuery results build up in one
' DataSet, registered under a fixed name, until limpiaDatos resets it.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Text
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Base
Imports Stimulsoft.Base.Drawing
Imports System.Drawing.Printing

<ComClass(ReportesCLOUDV20.ClassId, ReportesCLOUDV20.InterfaceId, ReportesCLOUDV20.EventsId), ProgId("SolbeTra.ReportesCLOUDV20")>
Public Class ReportesCLOUDV20

    ''' <summary>
    ''' COM clients bind to the class, its interface and its events by these three identifiers, so
    ''' they must stay fixed and distinct once the component is registered.
    ''' </summary>
    Public Const ClassId As String = "0c56a0a5-a29f-45e4-8376-acdcb2e772d1"
    Public Const InterfaceId As String = "7a1cfd35-431e-4759-89d0-af48d0d05b2e"
    Public Const EventsId As String = "be9411cd-a8ad-44ac-b426-d6cd31bae67b"

    ''' <summary>
    ''' The single report that every public method reads or changes. It exists from construction, so
    ''' any call made before a template is loaded acts on an empty report.
    ''' </summary>
    Private m_report As New StiReport
    ''' <summary>
    ''' Holds the tables filled by ReportQuery. It is Nothing until the first query or limpiaDatos
    ''' creates it.
    ''' </summary>
    Private m_data As DataSet
    ''' <summary>
    ''' Set only by LoadReport and read by saveReport. A template loaded through LoadReportByString
    ''' or reportFromString is still saved to the last file path LoadReport was given.
    ''' </summary>
    Private m_reportname As String

    Shared Sub New()
        ' Under a COM host, probing starts in the host executable's folder, so Stimulsoft
        ' assemblies are loaded from this assembly's folder instead. The shared constructor
        ' hooks the handler once per process.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve
    End Sub

    Public Sub New()
        MyBase.New()
        Debug.Print("New()")
        ' StiOptions is shared by the whole process, so these cache thresholds (5 processed pages,
        ' 10 quick-access pages) are reapplied by each new instance and affect every report.
        StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 5
        StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 10
    End Sub

    ''' <summary>
    ''' Two-step lookup. A request whose name contains "stimulsoft" in any case is served from a
    ''' .dll beside this assembly, named after the part before the first comma. Otherwise, or when
    ''' that file is absent, it returns an already loaded assembly whose full name matches exactly.
    ''' Returning Nothing lets the runtime raise its usual load failure.
    ''' </summary>
    Private Shared Function CurrentDomain_AssemblyResolve(sender As Object, args As System.ResolveEventArgs) As System.Reflection.Assembly

        Dim domain As AppDomain = DirectCast(sender, AppDomain)
        If args.Name.ToLower().IndexOf("stimulsoft") >= 0 Then
            ' For a request named "Stimulsoft.Report, Culture=neutral, ...", data(0) is
            ' "Stimulsoft.Report", so the file sought is Stimulsoft.Report.dll in this assembly's
            ' folder.
            Dim data() As String = args.Name.Split(","c)
            Dim fileName As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location), data(0) & ".dll")
            If System.IO.File.Exists(fileName) Then
                ' LoadFile loads that exact path without probing, so the copy beside this assembly
                ' wins over any other location.
                Return System.Reflection.Assembly.LoadFile(fileName)
            End If
        End If
        ' Fallback for other names or a missing file: an exact FullName match among loaded
        ' assemblies avoids loading a second copy.
        Dim assemblies() As System.Reflection.Assembly = domain.GetAssemblies()
        For Each item As System.Reflection.Assembly In assemblies
            If item.FullName = args.Name Then
                Return item
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Records the path before loading, so after a failed load m_reportname already holds the new
    ''' path while the report keeps its previous contents. ConvertNulls and the cache mode are set
    ''' on the report as loaded.
    ''' </summary>
    Public Function LoadReport(ByVal sReport As String) As String
        Debug.Print("LoadReport()")
        Try
            m_reportname = sReport
            m_report.Load(sReport)
            m_report.ConvertNulls = True
            m_report.ReportCacheMode = StiReportCacheMode.On
            LoadReport = "Ok."
        Catch ex As Exception
            LoadReport = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Counterpart of saveReportAsString: the argument is Base64 of the UTF-8 template text. A
    ''' malformed string returns the FormatException message. Unlike LoadReport, it leaves
    ''' ConvertNulls and m_reportname untouched.
    ''' </summary>
    Public Function LoadReportByString(ByVal sReport As String) As String
        Try
            Dim bytesFromWebService As Byte() = Convert.FromBase64String(sReport)
            m_report.LoadFromString(Encoding.UTF8.GetString(bytesFromWebService))
            m_report.ReportCacheMode = StiReportCacheMode.On
            LoadReportByString = "Ok."
        Catch ex As Exception
            LoadReportByString = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Produces UTF-8 bytes encoded as Base64, exactly what LoadReportByString decodes, so the two
    ''' round-trip a template.
    ''' </summary>
    Public Function saveReportAsString() As String
        saveReportAsString = Convert.ToBase64String(Encoding.UTF8.GetBytes(m_report.SaveToString()))
    End Function

    ''' <summary>
    ''' Process-wide designer option that nothing here turns back off, so it stays on for every
    ''' later design session in the process.
    ''' </summary>
    Public Sub descativaSalvar()
        StiOptions.Designer.DontAskSaveReport = True
    End Sub

    ''' <summary>
    ''' Unlike the report methods, these two helpers throw: ArgumentNullException on Nothing and,
    ''' for FromBase64, FormatException on invalid input.
    ''' </summary>
    Public Function FromBase64(ByVal base64 As String) As Byte()
        If base64 Is Nothing Then
            Throw New ArgumentNullException("base64")
        End If
        Return Convert.FromBase64String(base64)
    End Function

    Public Shared Function ToBase64(ByVal data() As Byte) As String
        If data Is Nothing Then
            Throw New ArgumentNullException("data")
        End If
        Return Convert.ToBase64String(data)
    End Function

    Public Function ShowReport() As String
        Debug.Print("ShowReport()")
        Try
            m_report.Show()
            ShowReport = "Ok."
        Catch ex As Exception
            ShowReport = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' The target printer is chosen by name through a fresh PrinterSettings. ShowDialog is passed
    ''' straight to Print, and any failure comes back as the message.
    ''' </summary>
    Public Function PrintReport(ByVal sPrinterName As String, ByVal ShowDialog As Boolean) As String
        Try
            Dim doc As New PrinterSettings
            doc.PrinterName = sPrinterName
            m_report.Print(ShowDialog, doc)
            PrintReport = "Ok."
        Catch ex As Exception
            PrintReport = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Assigns through the report's name indexer, whereas AddVariable creates a new dictionary
    ''' entry. The two paths are separate ways of giving the report a value.
    ''' </summary>
    Public Function SetReportVariable(ByVal Name As String, ByVal Value As String)
        Debug.Print("AssignVariable()")
        Try
            m_report(Name) = Value
            SetReportVariable = "Ok."
        Catch ex As Exception
            SetReportVariable = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Renders first so the PDF reflects the data and variables registered so far. HideMessages is
    ''' a process-wide option, so the Finally block turns it off again whether export succeeds or
    ''' fails.
    ''' </summary>
    Public Function ExportToPDF(ByVal sFile As String) As String
        Debug.Print("ExportToPDF()")
        Try
            StiOptions.Engine.HideMessages = True
            m_report.Render()
            m_report.ExportDocument(StiExportFormat.Pdf, sFile)
            ExportToPDF = "Ok."
        Catch ex As Exception
            ExportToPDF = ex.Message
        Finally
            StiOptions.Engine.HideMessages = False
        End Try
    End Function

    ''' <summary>
    ''' Registers the caller's table as given; it is not added to m_data, so ReportQuery
    ''' re-registrations leave it alone.
    ''' </summary>
    Public Function LoadData(ByVal Data As DataTable, ByVal Name As String) As String
        Try
            m_report.RegData(Name, Data)
            LoadData = "Ok."
        Catch ex As Exception
            LoadData = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Reads the XML file into a new DataSet and registers the whole set, with every table the file
    ''' yields, under Name.
    ''' </summary>
    Public Function LoadDataFromXML(ByVal sFileXML As String, ByVal Name As String) As String
        Debug.Print("LoadDataFromXML()")
        Dim ds As New DataSet
        Try
            ds.ReadXml(sFileXML)
            m_report.RegData(Name, ds)
            LoadDataFromXML = "Ok."
        Catch ex As Exception
            LoadDataFromXML = ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Not wrapped in Try, so a failure reaches the COM caller as an exception rather than a
    ''' returned message.
    ''' </summary>
    Public Sub saveReport()
        m_report.Save(m_reportname)
    End Sub

    Public Function DesignReport() As String
        Try
            m_report.Design()
            DesignReport = "Ok."
        Catch ex As Exception
            DesignReport = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Replaces m_data with an empty set and empties the dictionary's data sources and relations,
    ''' so the next ReportQuery starts a new multi-table source.
    ''' </summary>
    Public Sub limpiaDatos()
        m_data = New DataSet
        m_report.Dictionary.DataSources.Clear()
        m_report.Dictionary.Relations.Clear()
    End Sub

    ''' <summary>
    ''' Call after registering data so the dictionary's sources and columns match what was
    ''' registered.
    ''' </summary>
    Public Sub SincronizaDatos()
        m_report.Dictionary.Synchronize()
    End Sub

    Public Sub compilaReporte()
        m_report.Compile()
    End Sub

    ''' <summary>
    ''' Adds a String variable in the "MyVariables" category with Value as its initial value. The
    ''' Try makes a failed add come back as text.
    ''' </summary>
    Public Function AddVariable(ByVal Name As String, ByVal Value As String)
        Try
            m_report.Dictionary.Variables.Add(New Stimulsoft.Report.Dictionary.StiVariable("MyVariables", Name, GetType(String), Value, False))
            AddVariable = "Ok."
        Catch ex As Exception
            AddVariable = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Runs sQuery against SQL Server and appends the result to m_data as a table named QueryName,
    ''' then re-registers the whole set under "DatosFenriBex". Successive queries therefore build
    ''' one multi-table source. A second query with a name already in m_data fails with the
    ''' duplicate-name message until limpiaDatos is called.
    ''' </summary>
    Public Function ReportQuery(ByVal QueryName As String, ByVal sQuery As String, ByVal sConnection As String)
        If m_data Is Nothing Then
            m_data = New DataSet()
        End If
        Try
            ' SqlClient rejects connection-string keywords it does not recognise, so these
            ' provider-specific settings are stripped first. Each call removes one keyword and its
            ' value up to the next semicolon.
            sConnection = RemoveSeccion(sConnection, "use encryption")
            sConnection = RemoveSeccion(sConnection, "tag with")
            sConnection = RemoveSeccion(sConnection, "mars connection")
            sConnection = RemoveSeccion(sConnection, "datatypecompatibility")
            sConnection = RemoveSeccion(sConnection, "trust server")
            sConnection = RemoveSeccion(sConnection, "Use Procedure")
            sConnection = RemoveSeccion(sConnection, "provider")
            sConnection = RemoveSeccion(sConnection, "auto translate")
            sConnection = RemoveSeccion(sConnection, "Extended Properties")
            Dim dt As DataTable = CreaDataTable(sQuery, sConnection)
            dt.TableName = QueryName
            m_data.DataSetName = "DatosFenriBex"
            ' A copy is needed because the filled table already belongs to the adapter's DataSet,
            ' and a DataTable can belong to only one DataSet.
            m_data.Tables.Add(dt.Copy())
            m_report.RegData("DatosFenriBex", m_data)
            ReportQuery = "Ok."
        Catch ex As Exception
            ReportQuery = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Takes the template as plain text, unlike LoadReportByString which expects Base64. It sets no
    ''' cache mode and lets exceptions through.
    ''' </summary>
    Public Sub reportFromString(ByVal mrtAsString As String)
        m_report.LoadFromString(mrtAsString)
    End Sub

    ''' <summary>
    ''' Finds the first case-insensitive match of the keyword and collects characters from there
    ''' through the next ";" inclusive. A case-sensitive Replace then removes every identical copy
    ''' of that text. Example: "Server=s;Provider=SQLOLEDB;Database=d" with "provider" cuts
    ''' "Provider=SQLOLEDB;" and leaves "Server=s;Database=d". If the keyword has no trailing ";",
    ''' everything to the end goes. If the keyword is absent, sData comes back unchanged.
    ''' </summary>
    Public Function RemoveSeccion(ByVal sData As String, ByVal sSeccion As String) As String
        Dim iPos As Integer = sData.ToLower.IndexOf(sSeccion.Trim.ToLower)
        Dim sParte As String = ""
        If iPos >= 0 Then
            Dim sChar As String
            For x As Integer = iPos To sData.Length - 1
                sChar = sData.Substring(x, 1)
                sParte += sChar
                If sChar = ";" Then
                    Exit For
                End If
            Next
        End If
        If sParte.Trim.Length > 0 Then
            sData = sData.Replace(sParte, "")
        End If
        Return sData
    End Function

    ''' <summary>
    ''' The adapter opens and closes the connection itself during Fill. A statement that returns no
    ''' result set leaves Tables empty, so Tables(0) throws, and ReportQuery reports that as its
    ''' message.
    ''' </summary>
    Private Shared Function CreaDataTable(ByVal sSQL As String, ByVal strConn As String) As DataTable
        Dim da As New SqlClient.SqlDataAdapter(sSQL, strConn)
        Dim ds As New DataSet
        da.Fill(ds)
        Return ds.Tables(0)
    End Function


End Class
