Imports Microsoft.InteropFormTools
Imports System.Runtime.InteropServices
Imports Microsoft.InteropFormTools.ActiveXControlHelpers
Imports System.IO

Imports System.ComponentModel
Imports System
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.Data
Imports System.Runtime.CompilerServices
Imports MyInterop.TcpComm.Utilities
Imports SolbeTra
Imports meeditor




' Must declare user control for COM exposure
<ComClass(FenriBexComm.ClassId, FenriBexComm.InterfaceId, FenriBexComm.EventsId)>
Partial Public Class FenriBexComm
    Inherits UserControl

    ''' <summary>
    ''' These GUIDs are the COM identity of the control. Hosts that registered or referenced it
    ''' depend on them, so changing any of them breaks those hosts until they are rebuilt against
    ''' the new values.
    ''' </summary>
    Public Const ClassId As String = "2459a01b-ce6d-43b3-b571-9e0abc133786"
    Public Const InterfaceId As String = "ac2e235c-d203-4dff-8130-855f9a0404cc"
    Public Const EventsId As String = "2f0e630f-50d9-4591-bb77-e9c626e00327"

#Region "VB6 Interop Members"
    Public Event Click()
    Public Event DblClick()
#End Region
    Public Ip As String = ""
    Public Port As Integer = 0
    Public linkClicked As String = ""


#Region "COM Registration"
    ' These routines perform the additional COM registration needed by UserControls
    <ComRegisterFunction(), EditorBrowsable(EditorBrowsableState.Never)>
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    <ComUnregisterFunction(), EditorBrowsable(EditorBrowsableState.Never)>
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

#Region "VB6 Ambient Properties"
    ' These properties are required for COM registration of the control.
    ' VB6 users can set these properties at design time, but VB.NET
    ' users can't, since they aren't implemented here.  Instead,
    ' Map these properties to existing properties of the .NET control.

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        ' Must explicitly raise the 'Click' event here because VB6 will not
        ' receive an event if the control doesn't handle the Click event
        ' natively.  Use this pattern for mapping all native control events
        ' to VB6
        RaiseEvent Click()

    End Sub

    Private Sub InteropUserControl_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        'Must explicitly raise the 'DblClick' event here because VB6 will not
        'receive an event if the control doesn't handle the DblClick event
        'natively.  Use this pattern for mapping all native control events
        'to VB6
        RaiseEvent DblClick()


    End Sub

    ''' <summary>
    ''' Declared again in this class so the member appears on the COM class interface. Inherited
    ''' members alone are not exposed through ComClass.
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' VB6 passes OLE_COLOR integers laid out as 0x00BBGGRR, so 255 is red and &amp;HFF0000 is
    ''' blue.
    ''' </summary>
    Public Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing and the setter always stores Nothing, so an assigned image
    ''' is discarded.
    ''' </summary>
    Public Overrides Property BackgroundImage() As Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Image)
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

    Private Sub UserControl_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        HandleFocus(Me)
    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OnCreateControl()
    End Sub

#Region "Enter/Leave Events"
    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Track when the control gets focus through WinAPI.
        ' This is necessary for the .NET UserControl's Enter event
        ' to fire when the control is hosted in VB6.
        Const WM_SETFOCUS As Integer = &H7
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204
        Const WM_DESTROY As Integer = &H2

        If m.Msg = WM_SETFOCUS Then
            ' Our control is receiving focus, so fire the Enter event
            Me.OnEnter(New EventArgs)
        ElseIf m.Msg = WM_PARENTNOTIFY AndAlso (m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = WM_RBUTTONDOWN) Then
            ' A child control was clicked; fire the Enter event
            ' only if the control did not already have focus.
            If Not Me.ContainsFocus Then
                Me.OnEnter(New EventArgs)
            End If

        ElseIf m.Msg = WM_DESTROY Then
            ' Make sure the control is cleaned up when the host destroys its window.
            If Not Me.IsDisposed AndAlso Not Me.Disposing Then
                Me.Dispose()
            End If
        End If

        ' Every message, including WM_DESTROY after Dispose, still reaches the base handler.
        MyBase.WndProc(m)
    End Sub

    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles Me.ControlAdded
        ' When we add a child control, we must wire up it's GotFocus and LostFocus events,
        'so that when the child control is entered and left, the UserControl gets the Enter/Leave
        ' events.  Any validation that occurs in the parent should instead be in the child control.
        ' When the UserControl loses focus, but another of its children gains it, the UserControl
        ' does not receive the Leave/Validated events.

        ' Use a shared method in ActiveXControlHelpers to wire up the events.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.ContainsFocus Then
            ' We have lost focus to a child control or to something other than our parent.
            ' Fire the OnLeave and OnValidate methods on the parent to replicate VB6 UserControl behavior
            Me.OnLeave(e)

            ' When handling the Validating event, we must fire the event ourselves
            If Me.CausesValidation Then
                Dim cancelArgs As New CancelEventArgs
                ' Cancel starts as False, so Validated follows unless a Validating handler sets
                ' it.
                Me.OnValidating(cancelArgs)

                ' When validation is cancelled but no child is active, control falls to the Else
                ' branch.
                If cancelArgs.Cancel AndAlso Me.ActiveControl IsNot Nothing Then
                    ' Validation has failed, so do not fire the Validated event.
                    Me.ActiveControl.Focus()
                Else
                    ' Validation has succeeded
                    Me.OnValidated(e)
                End If

            End If
        End If
    End Sub
#End Region


#Region "Interface Methods"


    Public Event RecieveData(ByVal sData As String)

    Public Property ServerIP As String
        Get
            Return Ip
        End Get
        Set(value As String)
            Ip = value
        End Set
    End Property

    Public Property ServerPort As Integer
        Get
            Return Port

        End Get
        Set(value As Integer)
            Port = value
        End Set
    End Property

    Public Property SetUrl As String
        Get


            Return NavigateUrl

        End Get
        Set(value As String)

            NavigateUrl = value
            ' The getter returns the requested value, even if the browser later redirects. The
            ' final URL is available through UrlNavigated.
            Me.WebBrowser1.Navigate(value)

        End Set
    End Property

    Public Property UrlNavigated As String
        Get
            Return linkClicked

        End Get
        Set(value As String)
            linkClicked = value
            ' The stored value is replaced again by the Navigated handler once the page loads.
            Me.WebBrowser1.Navigate(value)


        End Set
    End Property

    Public NavigateUrl As Object
    Public lat As LargeArrayTransferHelper

    Public ReadOnly Property IsConnected As Boolean
        Get
            Return Me.m_connected
        End Get
    End Property

    Public ReadOnly Property IsSessionConnected As Boolean
        Get
            Return Me.m_sessionconnected
        End Get
    End Property

    Public Property tcpData As String
        Get
            Return Me.m_data
        End Get
        Set(ByVal sData As String)
            m_data = sData
        End Set

    End Property

    Public Property mensajesDeError As String
        Get
            Return Me.m_error
        End Get
        Set(ByVal value As String)
            Me.m_error = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the same flag as IsConnected.
    ''' </summary>
    Public ReadOnly Property isRunnig As Boolean
        Get
            Return Me.m_connected
        End Get
    End Property


    Public Property cydaroUser As String
        Get

            Return Me.m_cydaroaccount

        End Get
        Set(ByVal value As String)
            Me.m_cydaroaccount = value
        End Set
    End Property

    Public Property cydaroPassword As String
        Get
            Return Me.m_cydaropassword
        End Get
        Set(ByVal value As String)
            Me.m_cydaropassword = value
        End Set
    End Property

    Public Property AppPath As String
        Get
            Return Me.m_apppath
        End Get
        Set(ByVal value As String)
            Me.m_apppath = value
        End Set

    End Property

    Public Property IsGalviRenActive As Boolean
        Get
            Return Me.m_cydaroactive
        End Get
        Set(ByVal value As Boolean)
            Me.m_cydaroactive = value
        End Set
    End Property

    Public Property MyId As String
        Get
            Return Me.m_id
        End Get
        Set(ByVal value As String)
            Me.m_id = value
        End Set
    End Property

    Public Property ConnectionString As String
        Get
            Return Me.m_connectionstring
        End Get
        Set(values As String)
            Dim galvirentools As New GalviRenToolsV20
            ' The value stored and later returned by the getter is the result of SQLNetConnection,
            ' not the string that was assigned.
            Me.m_connectionstring = galvirentools.SQLNetConnection(values)
        End Set
    End Property

    Public Property timeOut As String
        Get
            Return Me.m_timeout
        End Get
        Set(ByVal value As String)
            ' CInt throws for non-numeric text and leaves the default of 30 unchanged. Fractions
            ' are rounded to even, so "12.5" becomes 12.
            Me.m_timeout = CInt(value)
        End Set
    End Property

    Public Property Uid As String
        Get
            Return Me.m_uid
        End Get
        Set(ByVal value As String)
            Me.m_uid = value
        End Set
    End Property

    Public Property Estacion As String
        Get
            Return Me.m_estacion
        End Get
        Set(ByVal value As String)
            Me.m_estacion = value
        End Set
    End Property

    Public Property machineType As String
        Get
            Return Me.m_machinetype
        End Get
        Set(ByVal value As String)
            Me.m_machinetype = value
        End Set
    End Property

    Public Property saveParameters As Boolean
        Get
            Return Me.m_saveparameters
        End Get
        Set(ByVal value As Boolean)
            Me.m_saveparameters = value
        End Set
    End Property


    Public ReadOnly Property isLogged As Boolean
        Get
            Return Me.m_login
        End Get
    End Property

#End Region


    Private Sub WebBrowser1_Navigated(sender As Object, e As WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        ' Runs after every completed navigation, whether started by the user or by SetUrl or
        ' UrlNavigated, so this value always ends up as the last URL shown.
        linkClicked = e.Url.OriginalString

        ' Click is raised only after linkClicked is updated, so a host handler that reads
        ' UrlNavigated gets the new URL.
        RaiseEvent Click()

    End Sub
    Public m_id As String = ""
    Public m_connected As Boolean = False
    Public m_sessionconnected As Boolean = False
    Public m_data As String = ""
    Public m_error As String = ""
    Public m_cydaroaccount As String = ""
    Public m_cydaropassword As String = ""
    Public m_apppath As String = ""
    Public m_cydaroactive As Boolean = False
    Public m_connectionstring As String = ""
    Public m_timeout As Integer = 30 'default
    Public m_uid As String = ""
    Public m_estacion As String = ""
    Public m_machinetype As String = ""
    Public m_saveparameters As Boolean = True
    Public m_login As Boolean = False
    Public galviren As New SolbeTra.SolbeTra


    Public Sub deleteParametersFile()

        galviren = New SolbeTra.SolbeTra
        galviren.AppPath = AppPath
        galviren.deleteParametersFile()

    End Sub
    ''' <summary>
    ''' Reports its outcome as a string instead of throwing. It returns "Ok." or the salvaParametros
    ''' result on success, the service's errorMensaje as given, or a message starting with "Error: "
    ''' for a missing account or an exception.
    ''' </summary>
    Public Function startGalviRen() As String

        Try

            ' Each start replaces the previous SolbeTra instance.
            deleteParametersFile()

            If String.IsNullOrEmpty(Me.m_cydaroaccount) Then
                Me.m_cydaroactive = False
                Return "Error: No se han capturado los datos de cuenta de cydaro"
            End If

            galviren.StartGalviRen(Me.m_cydaroaccount, Me.m_cydaropassword)
            If Not String.IsNullOrEmpty(galviren.errorMensaje) Then
                Me.m_cydaroactive = False
                Return galviren.errorMensaje

            End If

            ' Server address and port are taken from the service only after errorMensaje came back
            ' empty.
            Me.ServerIP = galviren.POSServer
            Me.ServerPort = galviren.POSPort

            Me.m_cydaroactive = True
            Dim s As String = "Ok."
            ' saveParameters starts as True, so by default the caller gets the salvaParametros
            ' result rather than "Ok.".
            If Me.saveParameters = True Then
                s = galviren.salvaParametros(AppPath)
            End If

            Return s
        Catch ex As Exception
            Return "Error: " + ex.ToString
        End Try

    End Function

    Public Sub showEditor(formato As String)

        ' The editor receives the galviren instance current at this moment. A later startGalviRen
        ' or deleteParametersFile puts a new instance in the field, but the open editor keeps the
        ' one it was given.
        Dim frmEditor As New frmEditor(formato, Uid, Estacion, AppPath, ConnectionString, galviren, Me)
        frmEditor.Show()

    End Sub
    Public Function RunFromDatabase(scriptName As String, parameters As String) As String

        Dim s As New GalviRenToolsV20
        ' A new tools object is created on each call and receives the ConnectionString already
        ' converted by its setter.
        Return s.RunFromDatabase(scriptName, ConnectionString, parameters, Uid, Estacion, AppPath, Me)

    End Function

    ''' <summary>
    ''' o must not be Nothing, because GetType is called on it. Its type must be one XmlSerializer
    ''' accepts. A StringWriter makes the XML declaration say utf-16.
    ''' </summary>
    Public Shared Function DataSerialize(o As Object) As String

        Dim stringwriter As New StringWriter()
        Dim serializer = New XmlSerializer(o.GetType())
        serializer.Serialize(stringwriter, o)
        Return stringwriter.ToString()

    End Function


    ''' <summary>
    ''' Returns one DataTable of name/value rows. Both columns default to String, so numbers are
    ''' stored as text: a TotalPhysicalMemory of 8589934592 is kept as "8589934592".
    ''' </summary>
    Public Function computerInfo() As DataSet

        Dim info As New DataTable

        info.Columns.Add("name")
        info.Columns.Add("info")

        info.Rows.Add("Memoria", My.Computer.Info.TotalPhysicalMemory)
        info.Rows.Add("MemoriaVirtual", My.Computer.Info.TotalVirtualMemory)
        info.Rows.Add("MemoriaDisponible", My.Computer.Info.AvailablePhysicalMemory)
        info.Rows.Add("MemoriaVirtualDisponible", My.Computer.Info.AvailableVirtualMemory)
        info.Rows.Add("Lenguaje", My.Computer.Info.InstalledUICulture.DisplayName)
        info.Rows.Add("SistemaOperativo", My.Computer.Info.OSFullName)
        info.Rows.Add("Plataforma", My.Computer.Info.OSPlatform)
        info.Rows.Add("OSVersion", My.Computer.Info.OSVersion)
        info.Rows.Add("Name", My.Computer.Name)

        ' Display all the logical drives in the file system.
        For Each drive As System.IO.DriveInfo In My.Computer.FileSystem.Drives
            ' Drive rows are keyed by the drive name, which ends in a backslash, giving keys such
            ' as "Disco C:\ Label" and "Disco C:\ Tipo".
            info.Rows.Add("Disco " + drive.Name, drive.Name)
            If drive.IsReady Then
                info.Rows.Add("Disco " + drive.Name + " Label", drive.VolumeLabel)
                info.Rows.Add("Disco " + drive.Name + " Total de espacio", drive.TotalSize)
                info.Rows.Add("Disco " + drive.Name + " Total de espacio disponible", drive.TotalFreeSpace)
            End If

            ' Only six DriveType values are mapped, so a drive of type NoRootDirectory gets no
            ' "Tipo" row.
            If drive.DriveType = IO.DriveType.Fixed Then info.Rows.Add("Disco " + drive.Name + " Tipo", "Fijo")
            If drive.DriveType = IO.DriveType.CDRom Then info.Rows.Add("Disco " + drive.Name + " Tipo", "CD ROM")
            If drive.DriveType = IO.DriveType.Network Then info.Rows.Add("Disco " + drive.Name + " Tipo", "Red")
            If drive.DriveType = IO.DriveType.Removable Then info.Rows.Add("Disco " + drive.Name + " Tipo", "Removible")
            If drive.DriveType = IO.DriveType.Ram Then info.Rows.Add("Disco " + drive.Name + " Tipo", "Ram")

            If drive.DriveType = IO.DriveType.Unknown Then info.Rows.Add("Disco " + drive.Name + " Tipo", "Desconocido")

        Next

        Dim ds As New DataSet

        ds.Tables.Add(info)

        Return ds
    End Function

    Public Function Base64ToImage(ByVal base64string As String) As Image

        Dim base64binary As Byte()
        Dim ms As New MemoryStream
        ' Base64 text never contains a space, so each space is read as a '+'; for example "ab c"
        ' is decoded as "ab+c".
        Dim b64New As String = base64string.Replace(" ", "+")
        base64binary = Convert.FromBase64String(b64New)
        ms = New MemoryStream(base64binary)
        ' The MemoryStream must stay open for as long as the returned Image is used, because GDI+
        ' may read from it after FromStream returns; disposing it here would break drawing or
        ' saving the image later.
        Return Image.FromStream(ms)

    End Function

    Public Function String2DataTable(xmlData As String) As DataTable


        Dim XmlSR As New StringReader(xmlData)
        Dim dtDataSet As New DataSet
        dtDataSet.ReadXml(XmlSR)
        ' Only the first table read is returned. XML that produces no table makes Tables(0) throw,
        ' and without a schema every column is inferred as String.
        Return dtDataSet.Tables(0)

    End Function

    Public Sub Depurar(sMessage As String)
        Console.WriteLine(sMessage)
    End Sub

    Public Function internetEnabled() As Boolean
        ' True when any network connection is up; it does not test whether the Internet can be
        ' reached.
        Return My.Computer.Network.IsAvailable
    End Function

    Public foundComputersCount As Integer = 0
    Public foundDBCount As Integer = 0
    Public LastError As String = ""


    Private gf As New SolbeTra.GlobalFunctions
    Private sql As New SolbeTra.SQLServerToolsV20
End Class
