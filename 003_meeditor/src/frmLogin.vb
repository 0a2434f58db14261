' Logs a user in through the SolbeTra GalviRen objects, checks the programmers-group flag in the
' user's permission string, and then packages a process into an upgrade file. After authorization,
' buttonAccept_Click builds a createUpgrate. That object recreates a SQLite file under
' AppPath\GalviRen and creates its act table. The process's own formatosdelta row is added first,
' then each formatosdetalle row for that process is sent by its type column to the matching insert
' method. Every insert method resets the one shared SQLiteTools builder before building its row,
' so calls must run one at a time.
Imports SolbeTra

Public Class frmLogin
    Public ProcessName As String = ""
    Public AppPath As String = ""
    Public ConnectionString As String = ""
    ''' <summary>
    ''' SQL Server helper used here only to read the formatosdetalle rows for the process.
    ''' </summary>
    Public sql As SQLServerToolsV20 = New SQLServerToolsV20
    ''' <summary>
    ''' These constants are character positions in the permission string. The string comes from
    ''' gruposCydaRo once its "Ok." prefix is removed.
    ''' </summary>
    Public Const PERMISION_IS_ADMIN As Integer = 0
    Public Const PERMISION_CHANGE_PRICE As Integer = 1
    Public Const PERMISION_PRICE_LIST As Integer = 2
    Public Const PERMISION_TICKET_EDIT As Integer = 3
    Public Const PERMISION_CENEFA_EDIT As Integer = 4
    Public Const PERMISION_DEVICES As Integer = 5
    Public Const PERMISION_INVENTORY As Integer = 6
    Public Const PERMISION_PROVIDERS As Integer = 7
    Public Const PERMISION_ELECTRONIC_BILL As Integer = 8
    Public Const PERMISION_SKUS As Integer = 9
    Public Const PERMISION_GALVIREN As Integer = 10
    Public Const PERMISION_SKUSCHANGE As Integer = 11
    Public Const PERMISION_SALESADMIN As Integer = 12
    Public Const PERMISION_BITACORAS As Integer = 13
    Public Const PERMISION_POS As Integer = 14
    Public Const PERMISION_GRUPOCAJEROS As Integer = 15
    Public Const PERMISION_GRUPOADMINISTRADORES As Integer = 16
    ''' <summary>
    ''' In this file only position 17 is read, by buttonAccept_Click; the other positions are not
    ''' checked here.
    ''' </summary>
    Public Const PERMISION_GRUPOPROGRAMADORES As Integer = 17
    ''' <summary>
    ''' The stored process name, path and connection string later pick the upgrade file name, its
    ''' folder and the SQL Server database queried.
    ''' </summary>
    Sub New(ProcessName As String, AppPath As String, ConnectionString As String)
        InitializeComponent()
        ' Esc triggers Cancel and Enter triggers Accept.
        CancelButton = buttonCancel
        AcceptButton = buttonAccept
        Me.ProcessName = ProcessName
        Me.AppPath = AppPath
        Me.ConnectionString = ConnectionString
    End Sub
    Private Sub buttonCancel_Click(sender As Object, e As EventArgs) Handles buttonCancel.Click
        Me.Close()
    End Sub
    Private Sub buttonAccept_Click(sender As Object, e As EventArgs) Handles buttonAccept.Click
        Dim galviRen As SolbeTra.SolbeTra = New SolbeTra.SolbeTra
        Dim galviRenTool As GalviRenToolsV20 = New GalviRenToolsV20
        Dim ra As String
        Dim upd As createUpgrate
        Dim rTable As DataTable
        Dim Result As String
        txtUsuario.Focus()
        ' The button stays disabled while the login runs, and each failure path below enables it
        ' again.
        buttonAccept.Enabled = False
        galviRen.StartGalviRen(Me.txtUsuario.Text, Me.txtPassword.Text)
        If galviRen.authorizedAccess() = False Then
            MessageBox.Show("No se pudo obtener acceso: " & galviRen.lastError)
            buttonAccept.Enabled = True
        Else
            ' Only a reply that starts with "Ok." counts as success; anything else is reported as
            ' missing permissions.
            ra = galviRenTool.gruposCydaRo(galviRen, galviRen.getAccount, Me.txtUsuario.Text)
            If ra.StartsWith("Ok.") = False Then
                MessageBox.Show("No se pudieron obtener permisos para este usuario")
                buttonAccept.Enabled = True
                Exit Sub
            End If
            ' Removing the three-character prefix makes index 0 of the string the first permission
            ' position, matching the constants above.
            ra = ra.Substring(3)
            If permiso(PERMISION_GRUPOPROGRAMADORES, ra) = False Then
                MessageBox.Show("No se pudieron obtener permisos para este usuario")
                buttonAccept.Enabled = True
                Exit Sub
            End If

            ' The file name is the trimmed, lower-cased process name, so " Ventas " becomes
            ' "ventas.upg"; the constructor deletes any earlier file with that name.
            upd = New createUpgrate(AppPath, ConnectionString, ProcessName.Trim.ToLower & ".upg")
            ' The process's own row goes in first; if formatosdelta has no row for it, nothing is
            ' written.
            upd.insertProcess(ProcessName, 0)
            ' Doubling single quotes keeps a name such as O'Neil inside the string literal.
            rTable = sql.SQLTable("SELECT * FROM formatosdetalle WHERE formato = '" & Replace(ProcessName, "'", "''") & "'", ConnectionString)
            For Each row As DataRow In rTable.Rows
                ' Rows whose type is not one of these four values are skipped.
                Select Case row.Item("type")
                    Case "SQL"
                        upd.insertSQLInstructions(row.Item("code"))
                    Case "FILE"
                        upd.insertFile(row.Item("name"), row.Item("description"), row.Item("code"))
                    Case "PROCESO"
                        upd.insertProcess(row.Item("name"), 0)
                    Case "FORMA"
                        upd.insertForm(row.Item("name"), 0)
                End Select
            Next

            ' The publish result is only written to the console, and the dialog closes whatever it
            ' says.
            Result = galviRen.insertaUpgrade(galviRen.getAccount, upd.fullFileName)
            Console.WriteLine("Estado de la publicacion: " + Result)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns False for any string shorter than 200 characters, even when the requested position
    ''' exists; otherwise it returns True only if the character at nPermiso is "1". For example, a
    ''' 200-character string with "1" at index 17 gives True for PERMISION_GRUPOPROGRAMADORES.
    ''' </summary>
    Shared Function permiso(nPermiso As Integer, permisos As String) As Boolean
        If permisos.Length < 200 Then
            Return False
        End If
        If permisos.Substring(nPermiso, 1) = "1" Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
''' <summary>
''' Builds a SQLite upgrade file in AppPath\GalviRen holding one table, act. Each insert method adds
''' one row to it.
''' </summary>
Public Class createUpgrate
    Public AppPath As String = ""
    Public SQLiteConnectionString = ""
    Public ConnectionString As String = ""
    ''' <summary>
    ''' One builder is shared by all insert methods; each one starts with Reset so no fields carry
    ''' over from the previous row.
    ''' </summary>
    Public sqlite As SolbeTra.SQLiteTools = New SQLiteTools
    Public sql As SQLServerToolsV20 = New SQLServerToolsV20
    Public fileName As String = ""
    Public fullFileName As String = ""
    ''' <summary>
    ''' Deleting an existing file makes every run start from an empty database, and the folder is
    ''' created first so the delete and the SQLite open find a valid path.
    ''' </summary>
    Public Sub New(AppPath As String, ConnectionString As String, fileName As String)
        Me.AppPath = AppPath
        Me.ConnectionString = ConnectionString
        Me.fileName = fileName
        ' For example, "C:\app" and "ventas.upg" give "C:\app\GalviRen\ventas.upg".
        Me.fullFileName = IO.Path.Combine(AppPath, "GalviRen", fileName)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(fullFileName))
        If System.IO.File.Exists(fullFileName) Then
            IO.File.Delete(fullFileName)
        End If
        ' BinaryGUID=False makes the System.Data.SQLite provider store GUIDs as text instead of
        ' blobs.
        SQLiteConnectionString = "Data Source=" & fullFileName & ";Version=3;BinaryGUID=False;"
        sqlite.SetConnection(SQLiteConnectionString)
        creaTabla()
    End Sub
    ''' <summary>
    ''' Only the first matching formatosdelta row is used; it supplies the description, code,
    ''' references, type and catalogue of the act row.
    ''' </summary>
    Public Sub insertProcess(Proceso As String, autoStart As Integer)
        Dim Tabla As DataTable
        Tabla = sql.SQLTable("SELECT * FROM formatosdelta WHERE formato = '" & Replace(Proceso, "'", "''") & "'", ConnectionString)
        If Tabla.Rows.Count = 0 Then Exit Sub
        sqlite.Reset()
        sqlite.CreateInsert("act")
        sqlite.AddField("name", Proceso)
        sqlite.AddField("description", Tabla.Rows(0).Item("descrip"))
        sqlite.AddField("code", Tabla.Rows(0).Item("codigo"))
        sqlite.AddField("referen", Tabla.Rows(0).Item("referencias"))
        sqlite.AddField("type", Tabla.Rows(0).Item("tipo"))
        ' result starts empty in every row these methods write.
        sqlite.AddField("result", "")
        sqlite.AddField("autostart", autoStart)
        sqlite.AddField("catalogo", Tabla.Rows(0).Item("catalogo"))
        sqlite.CreateQuery()
        Console.WriteLine(sqlite.Execute(sqlite.SQL))
    End Sub
    ''' <summary>
    ''' Forms get the fixed type "forma" and fill frm, with no references and no catalogue.
    ''' </summary>
    Public Sub insertForm(Forma As String, autoStart As Integer)
        Dim Tabla As DataTable
        Tabla = sql.SQLTable("SELECT * FROM formasdelta WHERE forma = '" & Replace(Forma, "'", "''") & "'", ConnectionString)
        If Tabla.Rows.Count = 0 Then Exit Sub
        sqlite.Reset()
        sqlite.CreateInsert("act")
        sqlite.AddField("name", Forma)
        sqlite.AddField("description", Tabla.Rows(0).Item("descrip"))
        sqlite.AddField("code", Tabla.Rows(0).Item("codigo"))
        sqlite.AddField("frm", Tabla.Rows(0).Item("frm"))
        sqlite.AddField("referen", "")
        sqlite.AddField("type", "forma")
        sqlite.AddField("result", "")
        sqlite.AddField("autostart", autoStart)
        sqlite.CreateQuery()
        Console.WriteLine("Forma:" + sqlite.Execute(sqlite.SQL))
    End Sub
    ''' <summary>
    ''' Unlike the other inserts, this one queries nothing; the row holds exactly the values passed
    ''' in, with autostart 0.
    ''' </summary>
    Public Sub insertFile(file As String, description As String, code As String)
        sqlite.Reset()
        sqlite.CreateInsert("act")
        sqlite.AddField("name", file)
        sqlite.AddField("description", description)
        sqlite.AddField("code", code)
        sqlite.AddField("frm", "")
        sqlite.AddField("referen", "")
        sqlite.AddField("type", "file")
        sqlite.AddField("result", "")
        sqlite.AddField("autostart", 0)
        sqlite.CreateQuery()
        Console.WriteLine("File:" + sqlite.Execute(sqlite.SQL))
    End Sub

    ''' <summary>
    ''' IF NOT EXISTS lets a second call succeed without error; the outcome text goes to the
    ''' console.
    ''' </summary>
    Public Sub creaTabla()
        Dim Result As String
        Result = sqlite.Execute("CREATE TABLE IF NOT EXISTS act (ID INTEGER PRIMARY KEY ASC, 'name' TETX, 'description' TEXT, 'code' TEXT, 'frm' TEXT, 'referen' TEXT, type TEXT, result TEXT, autostart TEXT, catalogo TEXT)")
        Console.WriteLine(Result)
    End Sub
    ''' <summary>
    ''' The SQL text is stored in code with the type "SQLServer"; frm, autostart and catalogo are
    ''' left unset.
    ''' </summary>
    Public Sub insertSQLInstructions(SQL As String)
        sqlite.Reset()
        sqlite.CreateInsert("act")
        sqlite.AddField("name", "")
        sqlite.AddField("description", "")
        sqlite.AddField("code", SQL)
        sqlite.AddField("referen", "")
        sqlite.AddField("type", "SQLServer")
        sqlite.AddField("result", "")
        sqlite.CreateQuery()
        Console.WriteLine(sqlite.Execute(sqlite.SQL))
    End Sub
End Class
