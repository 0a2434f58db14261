Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports CFDI33.net.solberix.poscloud
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Xml

Imports System.Reflection
Imports System.CodeDom.Compiler
Imports System.DirectoryServices.AccountManagement
Imports System.Management
Imports Newtonsoft.Json

''' <summary>
''' Compiles and runs VB or C# script source, usually read from the formatosdelta table, through
''' CodeDom. The compiled type named "MainClass" is created late-bound into oExecInstance, the run
''' methods fill its optional properties and call Main, then copy its ReturnValue. Lenguage picks
''' the compiler. AppPath and References are set by each run method before compiling so the
''' AssemblyResolve handler can find dependent DLLs, and cr keeps the last CompilerResults. Most
''' public methods report through strings: "Ok." or an "Ok."-prefixed payload on success, and text
''' holding "Error" on failure. The same class also carries helpers for connection-string cleanup,
''' WMI hardware identifiers, HTTP calls, user and permission checks, RSA signing and storage
''' upload.
''' </summary>
<ComClass(GalviRenToolsV20.ClassId, GalviRenToolsV20.InterfaceId, GalviRenToolsV20.EventsId)>
Public Class GalviRenToolsV20
    Public Const ClassId As String = "81bc6741-893c-4f43-a456-4ad7d0f75316"
    Public Const InterfaceId As String = "2da3bc49-ef66-4c22-be00-a52a28707947"
    Public Const EventsId As String = "0ba90279-9199-452b-90d8-634170f56e49"
    ''' <summary>
    ''' Passed to CodeDomProvider.CreateProvider by every compile method. RunFromDatabase2 sets it
    ''' on each call, while RunFromDatabase only switches it to "CSharp", so a value from an earlier
    ''' call on the same instance carries over otherwise.
    ''' </summary>
    Public Lenguage As String = "VisualBasic"
    Public Parent As Object
    ''' <summary>
    ''' Results of the most recent compile from any compile method. The database run methods call
    ''' TempFiles.Delete on it after a successful run.
    ''' </summary>
    Public cr As CompilerResults
    ''' <summary>
    ''' Holds the MainClass instance created by CompileScript, CompileScript2,
    ''' CompileFromDemandScript or the DLL-loading branch of RunAssembly2. Because it is typed
    ''' Object, every member access on it is resolved at run time, and a member the script lacks
    ''' raises an exception there. The run methods set it to Nothing after Main returns.
    ''' </summary>
    Private oExecInstance As Object = Nothing
    ''' <summary>
    ''' Copied from the script's ReturnValue after Main and handed out by getReturnValue.
    ''' </summary>
    Private ReturnValue As String = ""
    ''' <summary>
    ''' Root folder used by the AssemblyResolve handler to probe SourceScript, GalviRen and plugins
    ''' subfolders. It is overwritten by each run method.
    ''' </summary>
    Private AppPath As String = ""
    ''' <summary>
    ''' Semicolon-separated reference paths from the last run call, searched first by the
    ''' AssemblyResolve handler.
    ''' </summary>
    Private References As String = ""

    Public Sub New()
        ' Each new instance adds its own handler to the current AppDomain, and nothing in this
        ' class removes it, so the handler and this instance stay attached for the life of the
        ' domain.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve
    End Sub

    ''' <summary>
    ''' Resolves an assembly the runtime cannot find. It takes the simple name, which is the text of
    ''' args.Name before the first comma, and first looks for a References entry containing that
    ''' name. It then tries name.dll under AppPath\SourceScript, AppPath\GalviRen and
    ''' AppPath\plugins, and finally next to the runtime, in that order. The first existing file is
    ''' loaded with LoadFile. Returning Nothing leaves the load failing as it would without the
    ''' handler.
    ''' </summary>
    Private Function CurrentDomain_AssemblyResolve(sender As Object, args As ResolveEventArgs) As Reflection.Assembly
        Dim thisDomain As AppDomain

        thisDomain = CType(sender, AppDomain)
        Dim ReferencesArray() As String
        Dim AssemblyArray() As String
        Dim FileName As String
        Dim RuntimeDir As String
        Dim dllPath As String

        ReferencesArray = References.Split(";")
        AssemblyArray = args.Name.Split(",")
        For Each FileName In ReferencesArray
            ' The match is a case-insensitive substring test that must start after position 0. For
            ' "Foo, Version=..." the entry "C:\libs\Foo.dll" matches at index 8. The entry is
            ' still loaded only if the file exists.
            If FileName.ToLower.IndexOf(AssemblyArray(0).Trim.ToLower) > 0 Then
                If IO.File.Exists(FileName) Then Return System.Reflection.Assembly.LoadFile(FileName)
            End If
        Next
        RuntimeDir = System.Runtime.InteropServices.RuntimeEnvironment.GetRuntimeDirectory
        dllPath = Path.Combine(AppPath, "SourceScript", AssemblyArray(0) & ".dll")
        If IO.File.Exists(dllPath) Then Return System.Reflection.Assembly.LoadFile(dllPath)
        dllPath = Path.Combine(AppPath, "GalviRen", AssemblyArray(0) & ".dll")
        If IO.File.Exists(dllPath) Then Return System.Reflection.Assembly.LoadFile(dllPath)
        dllPath = Path.Combine(AppPath, "plugins", AssemblyArray(0) & ".dll")
        If IO.File.Exists(dllPath) Then Return System.Reflection.Assembly.LoadFile(dllPath)
        ' When the runtime directory ends with a separator, GetDirectoryName only drops that
        ' trailing separator, so this probes the runtime folder itself.
        dllPath = Path.Combine(Path.GetDirectoryName(RuntimeDir), AssemblyArray(0) & ".dll")
        If IO.File.Exists(dllPath) Then Return System.Reflection.Assembly.LoadFile(dllPath) Else Return Nothing

    End Function

    Public Function getReturnValue() As String
        Try
            Return ReturnValue
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function


    ''' <summary>
    ''' Loads the whole script row by name, picks the language from the csharp column on every call,
    ''' and always compiles in memory through RunAssembly2. On success it returns the script's
    ''' ReturnValue rather than "Ok.", so callers get the script output directly.
    ''' </summary>
    Public Function RunFromDatabase2(scriptName As String, ConnectionString As String, parameters As String, Uid As String, Estacion As String, AppPath As String) As String
        Dim miSQLTool As SQLServerToolsV20
        Dim dt As DataTable
        Dim Result As String

        miSQLTool = New SQLServerToolsV20
        ' Single quotes in the name are doubled so the name stays inside the SQL string literal.
        dt = miSQLTool.SQLTable("SELECT * FROM formatosdelta WHERE formato = '" & scriptName.Replace("'", "''") & "'", ConnectionString)
        If dt.Rows.Count = 0 Then Return "Error script no localizado"
        ' Appending "" turns a DBNull column into an empty string, which selects VisualBasic.
        If dt.Rows(0)("csharp") & "" = "1" Then Me.setLenguage("CSharp") Else Me.setLenguage("VisualBasic")

        ' Every "{app}" in the referencias column, in any letter case, becomes AppPath. For
        ' example "{APP}\lib\x.dll" with AppPath "C:\pos" gives "C:\pos\lib\x.dll". A lambda is
        ' used so that "$" in AppPath is not read as a substitution pattern.
        Result = RunAssembly2(dt.Rows(0)("codigo"), scriptName, Now, System.Text.RegularExpressions.Regex.Replace(dt.Rows(0)("referencias").ToString, "(?i)\{app\}", Function(m) AppPath), Uid, Estacion, AppPath, ConnectionString, True, parameters)
        ' Any result containing "error" in any letter case is passed back unchanged, including
        ' compile messages and "Error al ejecutar:" text.
        If Result.ToLower.IndexOf("error") >= 0 Then
            Return Result
        End If
        If cr IsNot Nothing Then cr.TempFiles.Delete()
        Return getReturnValue()
    End Function

    ''' <summary>
    ''' Prepares oExecInstance in one of two ways and then runs it. With CompileOnMemory set,
    ''' CompileScript2 compiles the source and creates the instance. Otherwise
    ''' AppPath\AssemblyName.dll is loaded as is when its last write time is not older than
    ''' DateReference, and CompileScript rebuilds it first when it is older or missing. For example,
    ''' a DLL written at 10:00 with DateReference 09:30 is reused, while DateReference 11:00
    ''' triggers a rebuild. After that, the context properties are set, Main runs, and ReturnValue
    ''' is captured.
    ''' </summary>
    Public Function RunAssembly2(Codigo As String, AssemblyName As String, DateReference As DateTime, references As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, CompileOnMemory As Boolean, sParameters As String, Optional NetObject As Object = Nothing, Optional fileSource As String = "", Optional galviren As SolbeTra = Nothing) As String

        Dim Result As String = ""
        Dim FileDll As String

        Me.AppPath = AppPath
        Me.References = references
        ''checa si el ensamblado existe comparando las fechas si es el original se compila en memoria
        If CompileOnMemory Then
            Result = CompileScript2(Codigo, AssemblyName, references, Uid, Estacion, AppPath, ConnectionString, CompileOnMemory, fileSource)
            If Result <> "Ok." Then
                Return Result
            End If
        Else
            If String.IsNullOrEmpty(AssemblyName) Then
                Return "Error: No se ha declarado el nombre del ensamblado"
            End If

            ''Cargando el Assembly que se encuentra en EXE
            FileDll = Path.Combine(AppPath, AssemblyName & ".dll")
            If System.IO.File.Exists(FileDll) Then
                ''Cargando el Assembly que esta compilado en DLL
                Dim fechaDLL As DateTime
                fechaDLL = System.IO.File.GetLastWriteTime(FileDll)
                'Si el fichero no requiere actualizacion se carga
                If fechaDLL >= DateReference Then
                    Dim ExeAssembly2 As System.Reflection.Assembly
                    ExeAssembly2 = Assembly.LoadFile(FileDll)
                    oExecInstance = ExeAssembly2.CreateInstance("MainClass")
                Else
                    ' CompileScript receives the full DLL path as its AssemblyName, and with
                    ' CompileOnMemory false it writes the output to that path.
                    Result = CompileScript(Codigo, FileDll, references, Uid, Estacion, AppPath, ConnectionString, CompileOnMemory, fileSource)
                End If
            Else
                Result = CompileScript(Codigo, FileDll, references, Uid, Estacion, AppPath, ConnectionString, CompileOnMemory, fileSource)
            End If
            ' Result stays empty when the existing DLL was reused, so this block only runs after a
            ' fresh compile. It then loads the new file and creates MainClass from it.
            If Not String.IsNullOrEmpty(Result) Then
                If Result <> "Ok." Then
                    Return Result
                End If
                Dim ExeAssembly2 As System.Reflection.Assembly
                ExeAssembly2 = Assembly.LoadFile(FileDll)
                Try
                    oExecInstance = ExeAssembly2.CreateInstance("MainClass")
                Catch ex As Exception
                    Return ex.ToString
                End Try
            End If
        End If
        ' Each property is set in its own Try so that a script lacking that member simply skips
        ' it. This makes every injected property optional for script authors.
        Try
            oExecInstance.ParentClass = Me
        Catch ex As Exception
        End Try

        Try
            oExecInstance.GalviRen = galviren
        Catch ex As Exception
        End Try

        Try
            ' Scripts receive the connection string after the SQLNetConnection keyword removal,
            ' not the raw value.
            oExecInstance.ConnectionString = SQLNetConnection(ConnectionString)
        Catch ex As Exception

        End Try
        Try
            oExecInstance.Uid = Uid
        Catch ex As Exception

        End Try
        Try
            oExecInstance.Estacion = Estacion
        Catch ex As Exception

        End Try
        Try
            oExecInstance.AppPath = AppPath
        Catch ex As Exception

        End Try
        Try
            oExecInstance.Parent = NetObject
        Catch ex As Exception

        End Try
        Try
            oExecInstance.MyParameters = sParameters
        Catch ex As Exception

        End Try
        ' If MainClass was not found, oExecInstance is Nothing, and the call to Main fails into
        ' the "Error al ejecutar:" return.
        Try
            oExecInstance.Main()
            Try
                ReturnValue = oExecInstance.ReturnValue
            Catch ex As Exception
                ' A script without a readable ReturnValue member leaves an empty result here. The
                ' other two run methods keep the previous value in that case.
                ReturnValue = ""
            End Try
            oExecInstance = Nothing
        Catch ex As Exception
            Return "Error al ejecutar:" & ex.ToString
        End Try
        Return "Ok."
    End Function

    ''' <summary>
    ''' Runs a script through the SourceScript DLL cache. Only the timestamp and reference columns
    ''' are read first, and the source code is fetched only when the cached DLL is older than the
    ''' row's usufecha plus usuhora time. Otherwise an empty Codigo is passed on, which
    ''' RunAssemblyFromDemand does not compile because it applies the same missing-or-stale test.
    ''' </summary>
    Public Function RunFromDatabase(scriptName As String, ConnectionString As String, parameters As String, Uid As String, Estacion As String, AppPath As String, Optional MyParent As Object = Nothing) As String
        Dim miSQLTool As SQLServerToolsV20
        Dim dt As DataTable
        Dim Result As String
        Dim dateReference As DateTime
        Dim myTime As String
        Dim FechaLimite As String
        Dim provider As System.Globalization.CultureInfo
        Dim dateTimeLimite As DateTime
        Dim FileDll As String
        Dim dllFile As FileInfo
        Dim Codigo As String = ""

        miSQLTool = New SQLServerToolsV20

        FileDll = Path.Combine(AppPath, "SourceScript", scriptName & ".dll")
        dt = miSQLTool.SQLTable("SELECT usufecha, usuhora, referencias, csharp FROM formatosdelta WHERE formato = '" & scriptName.Replace("'", "''") & "'", ConnectionString)
        If dt.Rows.Count = 0 Then Return "Error script no localizado"
        ' Unlike RunFromDatabase2, there is no else branch, so Lenguage keeps whatever value it
        ' already had when the column is not "1".
        If dt.Rows(0)("csharp") & "" = "1" Then Me.setLenguage("CSharp")

        dateReference = dt.Rows(0)("usufecha")
        myTime = dt.Rows(0)("usuhora")
        ' The usuhora text is appended to the date format string itself, and ParseExact then
        ' requires the whole result to match "yyyy-MM-dd HH:mm:ss" in the invariant culture.
        ' Otherwise it throws, so usuhora must be a 24-hour time with seconds.
        FechaLimite = dateReference.ToString("yyyy-MM-dd " & myTime)
        provider = System.Globalization.CultureInfo.InvariantCulture
        dateTimeLimite = DateTime.ParseExact(FechaLimite, "yyyy-MM-dd HH:mm:ss", provider)

        'checa si el ensamblado existe comparando las fechas si es el original se compila en memoria
        dllFile = New FileInfo(FileDll)
        ' For a missing file, GetLastWriteTime returns a fixed earliest value, so a DLL that was
        ' never built also takes this branch and loads the code.
        If File.GetLastWriteTime(dllFile.FullName) < dateTimeLimite Then
            ' This replaces dt, so the referencias value used below comes from this second query
            ' whenever the code was reloaded.
            dt = miSQLTool.SQLTable("SELECT codigo, referencias FROM formatosdelta WHERE formato = '" & scriptName.Replace("'", "''") & "'", ConnectionString)
            Codigo = dt.Rows(0)("codigo")
        End If

        ' The combined row timestamp becomes the DateReference that CompileFromDemandScript
        ' compares against the DLL's write time.
        Result = RunAssemblyFromDemand(Codigo, scriptName, dateTimeLimite, System.Text.RegularExpressions.Regex.Replace(dt.Rows(0)("referencias").ToString, "(?i)\{app\}", Function(m) AppPath), Uid, Estacion, AppPath, ConnectionString, True, parameters, MyParent)
        If Result.ToLower.IndexOf("error") >= 0 Then
            Return Result
        End If
        If cr IsNot Nothing Then cr.TempFiles.Delete()
        Return getReturnValue()
    End Function

    ''' <summary>
    ''' Always compiles through CompileScript and then injects a larger set of optional context
    ''' objects. These include a fresh SolbeTra bound to AppPath, POS, SQLBuilder and separate
    ''' GlobalFunctions instances, before calling Main. CompileOnMemory decides whether
    ''' CompileScript writes a file named by AssemblyName.
    ''' </summary>
    Public Function RunAssembly(Codigo As String, AssemblyName As String, DateReference As DateTime, references As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, CompileOnMemory As Boolean, sParameters As String, Optional NetObject As Object = Nothing, Optional fileSource As String = "") As String

        Dim Result As String = ""

        Me.AppPath = AppPath
        Me.References = references
        Result = CompileScript(Codigo, AssemblyName, references, Uid, Estacion, AppPath, ConnectionString, CompileOnMemory, fileSource)

        If Result <> "Ok." Then
            Return Result
        End If
        'Ejecutamos el Script ya compilado
        Try
            oExecInstance.ParentClass = Me
        Catch ex As Exception
        End Try

        Try
            ' The SolbeTra object is built inside the Try, so a failure while creating it is
            ' skipped just like a missing GalviRen member.
            Dim msqCloudTool As New SolbeTra
            msqCloudTool.AppPath = AppPath
            oExecInstance.GalviRen = msqCloudTool
        Catch ex As Exception

        End Try
        Try
            oExecInstance.POS = New Global.CFDI33.net.solberix.poscloud.pos
        Catch ex As Exception

        End Try
        Try
            oExecInstance.ConnectionString = SQLNetConnection(ConnectionString)
        Catch ex As Exception

        End Try
        Try
            oExecInstance.SQLBuilder = New CFDI33.SQLiteBuilder
            ''Normal DllOnDemand y DllFromDatabase
        Catch ex As Exception

        End Try
        Try
            oExecInstance.sq = New CFDI33.SQLiteBuilder
            ''Normal DllOnDemand y DllFromDatabase
        Catch ex As Exception

        End Try
        Try
            oExecInstance.gf = New GlobalFunctions
            ''Normal DllOnDemand y DllFromDatabase
        Catch ex As Exception

        End Try
        Try
            oExecInstance.Uid = Uid
        Catch ex As Exception

        End Try
        Try
            oExecInstance.Estacion = Estacion
        Catch ex As Exception

        End Try
        Try
            oExecInstance.AppPath = AppPath
        Catch ex As Exception

        End Try
        Try
            oExecInstance.Parent = NetObject
        Catch ex As Exception

        End Try
        Try
            oExecInstance.GlobalFunctions = New GlobalFunctions
        Catch ex As Exception

        End Try
        Try
            oExecInstance.MyParameters = sParameters
        Catch ex As Exception

        End Try

        Try
            oExecInstance.Main()

            Try
                ' A missing ReturnValue member is ignored here, so ReturnValue keeps the value
                ' from the previous run on this instance.
                ReturnValue = oExecInstance.ReturnValue
            Catch ex As Exception

            End Try
            oExecInstance = Nothing
            ' Collecting, waiting for finalizers, and collecting again also reclaims objects that
            ' only became unreachable after their finalizers ran.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch ex As Exception
            Return "Error al ejecutar:" & ex.ToString
        End Try
        Return "Ok."
    End Function

    ''' <summary>
    ''' The value must be a language name that CodeDomProvider.CreateProvider accepts. Otherwise
    ''' every later compile call throws when it creates the provider.
    ''' </summary>
    Public Sub setLenguage(ByVal lenguage As String)
        Me.Lenguage = lenguage
    End Sub

    Public Function getLenguage() As String
        Return Me.Lenguage
    End Function

    ''' <summary>
    ''' Runs a script from the SourceScript DLL cache. CompileFromDemandScript builds the DLL when
    ''' it is missing or older than DateReference and creates the MainClass instance.
    ''' CompileOnMemory and fileSource are accepted but not used on this path. Parent is set first,
    ''' and only its failure is written to the console.
    ''' </summary>
    Public Function RunAssemblyFromDemand(Codigo As String, AssemblyName As String, DateReference As DateTime, references As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, CompileOnMemory As Boolean, sParameters As String, Optional NetObject As Object = Nothing, Optional fileSource As String = "", Optional galviren As SolbeTra = Nothing) As String

        Dim Result As String = ""

        Me.AppPath = AppPath
        Me.References = references
        Result = CompileFromDemandScript(Codigo, AssemblyName, references, Uid, Estacion, AppPath, ConnectionString, DateReference)
        If Result <> "Ok." Then
            Return Result
        End If
        'Ejecutamos el Script ya compilado
        Try
            oExecInstance.Parent = NetObject
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
        End Try
        Try
            oExecInstance.ParentClass = Me
        Catch ex As Exception
        End Try
        Try
            oExecInstance.GalviRen = galviren
        Catch ex As Exception

        End Try
        Try
            oExecInstance.POS = New Global.CFDI33.net.solberix.poscloud.pos
        Catch ex As Exception

        End Try
        Try
            oExecInstance.ConnectionString = SQLNetConnection(ConnectionString)
        Catch ex As Exception

        End Try
        Try
            oExecInstance.SQLBuilder = New CFDI33.SQLiteBuilder
            ''Normal DllOnDemand y DllFromDatabase
        Catch ex As Exception

        End Try
        Try
            oExecInstance.sq = New CFDI33.SQLiteBuilder
            ''Normal DllOnDemand y DllFromDatabase
        Catch ex As Exception

        End Try
        Try
            oExecInstance.gf = New GlobalFunctions
            ''Normal DllOnDemand y DllFromDatabase
        Catch ex As Exception

        End Try
        Try
            oExecInstance.Uid = Uid
        Catch ex As Exception

        End Try
        Try
            oExecInstance.Estacion = Estacion
        Catch ex As Exception

        End Try
        Try
            oExecInstance.AppPath = AppPath
        Catch ex As Exception

        End Try
        Try
            oExecInstance.GlobalFunctions = New GlobalFunctions
        Catch ex As Exception

        End Try
        Try
            oExecInstance.MyParameters = sParameters
        Catch ex As Exception

        End Try
        Try
            oExecInstance.Main()
            Try
                ReturnValue = oExecInstance.ReturnValue
            Catch ex As Exception

            End Try
            oExecInstance = Nothing
        Catch ex As Exception
            Return "Error al ejecutar:" & ex.ToString
        End Try
        Return "Ok."
    End Function

    ''' <summary>
    ''' Compiles into AppPath-independent output. When CompileOnMemory is false, the DLL is written
    ''' next to fileSource under the lowercased AssemblyName. No instance is created, so this method
    ''' only reports compile success or the list of errors.
    ''' </summary>
    Public Function CompileScriptToDll(Codigo As String, AssemblyName As String, references As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, CompileOnMemory As Boolean, Optional fileSource As String = "") As String
        Dim CompParams As New CompilerParameters
        Dim Source(1) As String
        Dim x As CompilerError
        Dim objError As Object = Nothing
        Dim Exception As Object = Nothing
        Dim Errors As String = ""
        Source(0) = Codigo

        Dim CodeProvider As CodeDomProvider
        CodeProvider = CodeDomProvider.CreateProvider(Lenguage)
        CompParams.GenerateExecutable = False
        CompParams.TreatWarningsAsErrors = False
        If CompileOnMemory Then
            CompParams.GenerateInMemory = True
        Else
            CompParams.GenerateInMemory = False
            CompParams.OutputAssembly = Path.Combine(Path.GetDirectoryName(fileSource), AssemblyName.ToLower & ".dll")
        End If
        CompParams.ReferencedAssemblies.Add("System.dll")
        CompParams.ReferencedAssemblies.Add("System.Windows.Forms.dll")
        CompParams.ReferencedAssemblies.Add("System.Xml.dll")
        CompParams.ReferencedAssemblies.Add("System.Drawing.dll")
        CompParams.ReferencedAssemblies.Add("System.Data.dll")
        ' This adds System.Data.dll a second time.
        CompParams.ReferencedAssemblies.Add("System.Data.dll")
        CompParams.ReferencedAssemblies.Add("System.Web.dll")
        If Not String.IsNullOrEmpty(references) Then
            Dim ArrayReferences() As String
            ' Entries are split on ";" and blank ones are skipped. For example
            ' "C:\app\lib\a.dll;;b.dll" adds two references, each passed exactly as written.
            ArrayReferences = references.Split(";")
            For Litem = 0 To ArrayReferences.Count - 1
                If ArrayReferences(Litem).Trim <> "" Then
                    CompParams.ReferencedAssemblies.Add(ArrayReferences(Litem))
                End If
            Next
        End If
        ' GenerateInMemory is reset to False here whatever CompileOnMemory asked for, so the
        ' earlier branch only decides whether OutputAssembly is set.
        CompParams.GenerateInMemory = False
        CompParams.TempFiles = New TempFileCollection(Environment.GetEnvironmentVariable("TEMP"), True)
        CompParams.IncludeDebugInformation = True
        CompParams.TempFiles.KeepFiles = True
        If String.IsNullOrEmpty(fileSource) Then
            cr = CodeProvider.CompileAssemblyFromSource(CompParams, Source)
        Else
            Dim ArrayFiles() As String
            ' A non-empty fileSource is split on commas into several source files compiled
            ' together, and Codigo is then not used.
            ArrayFiles = fileSource.Split(",")
            cr = CodeProvider.CompileAssemblyFromFile(CompParams, ArrayFiles)
        End If

        If cr.Errors.Count Then
            For Each x In cr.Errors
                ' Each error becomes one line such as "Línea:12 Columna:5 -->message", and all
                ' lines are joined after the "Error: " prefix.
                Errors += String.Format("Línea:{0} Columna:{1} -->{2}{3}", x.Line, x.Column, x.ErrorText, vbCrLf)
            Next
            cr.TempFiles.Delete()
            Return "Error: " & Errors
        Else
            Try
                cr.TempFiles.Delete()
            Catch ex As Exception

            End Try
            Return "Ok."
        End If
    End Function

    ''' <summary>
    ''' Writes the DLL to AppPath\SourceScript\AssemblyName.dll, keeping the name's letter case, and
    ''' creates that folder when needed. It is the compile step behind the on-demand cache used by
    ''' CompileFromDemandScript and OnlyCompileFromDemandScript.
    ''' </summary>
    Public Function CompileScriptToDll2(Codigo As String, AssemblyName As String, references As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, CompileOnMemory As Boolean, Optional fileSource As String = "") As String
        Dim CompParams As New CompilerParameters
        Dim Source(1) As String
        Dim x As CompilerError
        Dim objError As Object = Nothing
        Dim Exception As Object = Nothing
        Dim Errors As String = ""
        Source(0) = Codigo

        Dim CodeProvider As CodeDomProvider
        CodeProvider = CodeDomProvider.CreateProvider(Lenguage)
        CompParams.GenerateExecutable = False
        CompParams.TreatWarningsAsErrors = False
        If CompileOnMemory Then
            CompParams.GenerateInMemory = True
        Else
            CompParams.GenerateInMemory = False
            CompParams.OutputAssembly = Path.Combine(AppPath, "SourceScript", AssemblyName & ".dll")
            Directory.CreateDirectory(Path.GetDirectoryName(CompParams.OutputAssembly))
        End If
        CompParams.ReferencedAssemblies.Add("System.dll")
        CompParams.ReferencedAssemblies.Add("System.Windows.Forms.dll")
        CompParams.ReferencedAssemblies.Add("System.Xml.dll")
        CompParams.ReferencedAssemblies.Add("System.Drawing.dll")
        CompParams.ReferencedAssemblies.Add("System.Data.dll")
        CompParams.ReferencedAssemblies.Add("System.Web.dll")
        If Not String.IsNullOrEmpty(references) Then
            Dim ArrayReferences() As String
            ArrayReferences = references.Split(";")
            For Litem = 0 To ArrayReferences.Count - 1
                If ArrayReferences(Litem).Trim <> "" Then
                    CompParams.ReferencedAssemblies.Add(ArrayReferences(Litem))
                End If
            Next
        End If
        CompParams.GenerateInMemory = False
        CompParams.TempFiles = New TempFileCollection(Environment.GetEnvironmentVariable("TEMP"), True)
        CompParams.IncludeDebugInformation = True
        CompParams.TempFiles.KeepFiles = True
        If String.IsNullOrEmpty(fileSource) Then
            cr = CodeProvider.CompileAssemblyFromSource(CompParams, Source)
        Else
            Dim ArrayFiles() As String
            ArrayFiles = fileSource.Split(",")
            cr = CodeProvider.CompileAssemblyFromFile(CompParams, ArrayFiles)
        End If

        If cr.Errors.Count Then
            For Each x In cr.Errors
                Errors += String.Format("Línea:{0} Columna:{1} -->{2}{3}", x.Line, x.Column, x.ErrorText, vbCrLf)
            Next
            cr.TempFiles.Delete()
            Return "Error: " & Errors
        Else
            Try
                cr.TempFiles.Delete()
            Catch ex As Exception

            End Try
            Return "Ok."
        End If
    End Function

    ''' <summary>
    ''' Same compile setup as CompileScriptToDll, but on success it also creates MainClass from the
    ''' compiled assembly into oExecInstance. This is the in-memory path of RunAssembly2.
    ''' </summary>
    Function CompileScript2(Codigo As String, AssemblyName As String, references As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, CompileOnMemory As Boolean, Optional fileSource As String = "") As String
        Dim CompParams As New CompilerParameters
        Dim Source(1) As String
        Dim x As CompilerError
        Dim objError As Object = Nothing
        Dim Exception As Object = Nothing
        Dim Errors As String = ""
        Source(0) = Codigo

        Dim CodeProvider As CodeDomProvider
        CodeProvider = CodeDomProvider.CreateProvider(Lenguage)
        CompParams.GenerateExecutable = False
        CompParams.TreatWarningsAsErrors = False
        If CompileOnMemory Then
            CompParams.GenerateInMemory = True
        Else
            CompParams.GenerateInMemory = False
            CompParams.OutputAssembly = Path.Combine(Path.GetDirectoryName(fileSource), AssemblyName.ToLower & ".dll")
        End If
        CompParams.ReferencedAssemblies.Add("System.dll")
        CompParams.ReferencedAssemblies.Add("System.Windows.Forms.dll")
        CompParams.ReferencedAssemblies.Add("System.Xml.dll")
        CompParams.ReferencedAssemblies.Add("System.Drawing.dll")
        CompParams.ReferencedAssemblies.Add("System.Data.dll")
        CompParams.ReferencedAssemblies.Add("System.Web.dll")
        If Not String.IsNullOrEmpty(references) Then
            Dim ArrayReferences() As String
            ArrayReferences = references.Split(";")
            For Litem = 0 To ArrayReferences.Count - 1
                If ArrayReferences(Litem).Trim <> "" Then
                    CompParams.ReferencedAssemblies.Add(ArrayReferences(Litem))
                End If
            Next
        End If
        CompParams.GenerateInMemory = False
        CompParams.TempFiles = New TempFileCollection(Environment.GetEnvironmentVariable("TEMP"), True)
        CompParams.IncludeDebugInformation = True
        CompParams.TempFiles.KeepFiles = True
        If String.IsNullOrEmpty(fileSource) Then
            cr = CodeProvider.CompileAssemblyFromSource(CompParams, Source)
        Else
            Dim ArrayFiles() As String
            ArrayFiles = fileSource.Split(",")
            cr = CodeProvider.CompileAssemblyFromFile(CompParams, ArrayFiles)
        End If

        If cr.Errors.Count Then
            For Each x In cr.Errors
                Errors += String.Format("Línea:{0} Columna:{1} -->{2}{3}", x.Line, x.Column, x.ErrorText, vbCrLf)
            Next
            cr.TempFiles.Delete()
            Return "Error: " & Errors
        Else
            ' Assembly.CreateInstance returns Nothing when no type is named exactly "MainClass",
            ' and the later call to Main then fails.
            oExecInstance = cr.CompiledAssembly.CreateInstance("MainClass")
            Return "Ok."
        End If
    End Function

    ''' <summary>
    ''' Compiles Codigo, or the comma-separated files in fileSource, and creates MainClass into
    ''' oExecInstance. When CompileOnMemory is false, AssemblyName is used as the full output path.
    ''' keepFiles controls both temp-file retention and debug information.
    ''' </summary>
    Function CompileScript(Codigo As String, AssemblyName As String, references As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, CompileOnMemory As Boolean, Optional fileSource As String = "", Optional keepFiles As Boolean = False) As String

        Dim CompParams As New CompilerParameters
        Dim Source(1) As String
        Dim x As CompilerError
        Dim objError As Object = Nothing
        Dim Exception As Object = Nothing
        Dim Errors As String = ""
        Source(0) = Codigo

        Dim CodeProvider As CodeDomProvider
        CodeProvider = CodeDomProvider.CreateProvider(Lenguage)
        CompParams.GenerateExecutable = False
        CompParams.TreatWarningsAsErrors = False
        CompParams.GenerateInMemory = True
        CompParams.ReferencedAssemblies.Add("System.dll")
        CompParams.ReferencedAssemblies.Add("System.Windows.Forms.dll")
        CompParams.ReferencedAssemblies.Add("System.Xml.dll")
        CompParams.ReferencedAssemblies.Add("System.Drawing.dll")
        CompParams.ReferencedAssemblies.Add("System.Data.dll")
        CompParams.ReferencedAssemblies.Add("System.Web.dll")
        If Not String.IsNullOrEmpty(references) Then
            Dim ArrayReferences() As String
            ArrayReferences = references.Split(";")
            For Litem = 0 To ArrayReferences.Count - 1
                If ArrayReferences(Litem).Trim <> "" Then
                    CompParams.ReferencedAssemblies.Add(ArrayReferences(Litem))
                End If
            Next
        End If
        ' Unlike the other compile methods, this final setting follows CompileOnMemory instead of
        ' forcing False.
        CompParams.GenerateInMemory = CompileOnMemory
        If Not CompileOnMemory Then CompParams.OutputAssembly = AssemblyName
        CompParams.TempFiles = New TempFileCollection(Environment.GetEnvironmentVariable("TEMP"), keepFiles)
        CompParams.IncludeDebugInformation = keepFiles
        CompParams.TempFiles.KeepFiles = keepFiles
        If String.IsNullOrEmpty(fileSource) Then
            cr = CodeProvider.CompileAssemblyFromSource(CompParams, Source)
        Else
            Dim ArrayFiles() As String
            ArrayFiles = fileSource.Split(",")
            cr = CodeProvider.CompileAssemblyFromFile(CompParams, ArrayFiles)
        End If

        If cr.Errors.Count Then
            For Each x In cr.Errors
                Errors += String.Format("Línea:{0} Columna:{1} -->{2}{3}", x.Line, x.Column, x.ErrorText, vbCrLf)
            Next
            cr.TempFiles.Delete()
            Return "Error: " & Errors
        Else
            oExecInstance = cr.CompiledAssembly.CreateInstance("MainClass")
            Return "Ok."
        End If
    End Function

    ''' <summary>
    ''' Maintains the cached AppPath\SourceScript\AssemblyName.dll. It compiles when the file is
    ''' missing, compiles again when the file is older than DateReference, and then loads it and
    ''' creates MainClass. An empty Codigo is only compiled if one of those conditions holds.
    ''' </summary>
    Public Function CompileFromDemandScript(Codigo As String, AssemblyName As String, references As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, DateReference As DateTime) As String
        Dim Result As String
        Dim FileDll As String = Path.Combine(AppPath, "SourceScript", AssemblyName & ".dll")

        If Not IO.File.Exists(Path.Combine(AppPath, "SourceScript", AssemblyName & ".dll")) Then
            Result = CompileScriptToDll2(Codigo, AssemblyName, references, Uid, Estacion, AppPath, ConnectionString, False)
            If Result <> "Ok." Then
                Return Result
            End If
        End If

        Try
            Dim dllFile As FileInfo
            Dim assm As Assembly
            Dim mainType As Type

            dllFile = New FileInfo(FileDll)
            ' Right after a fresh compile in the block above, the file's write time is normally
            ' later than DateReference, so the second compile is skipped.
            If File.GetLastWriteTime(dllFile.FullName) < DateReference Then
                Result = CompileScriptToDll2(Codigo, AssemblyName, references, Uid, Estacion, AppPath, ConnectionString, False)
                If Result <> "Ok." Then
                    Return Result
                End If
            End If
            ' Loading from a byte array instead of from the path keeps the DLL file unlocked, so a
            ' later recompile can overwrite it while this assembly is still loaded.
            assm = System.Reflection.Assembly.Load(File.ReadAllBytes(FileDll))
            mainType = assm.GetType("MainClass")
            ' If MainClass is absent, GetType returns Nothing and CreateInstance throws. The
            ' exception is returned as "Error: ..." text.
            oExecInstance = Activator.CreateInstance(mainType)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Brings the cached DLL up to date without loading or running it. DateReference must be text
    ''' in the exact "yyyy-MM-dd HH:mm:ss" form, because ParseExact throws otherwise and the
    ''' exception is not caught.
    ''' </summary>
    Public Function OnlyCompileFromDemandScript(Codigo As String, AssemblyName As String, references As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, DateReference As String) As String
        Dim Result As String
        Dim FileDll As String = Path.Combine(AppPath, "SourceScript", AssemblyName & ".dll")

        Dim provider As System.Globalization.CultureInfo
        Dim dateTimeLimite As DateTime
        provider = System.Globalization.CultureInfo.InvariantCulture
        dateTimeLimite = DateTime.ParseExact(DateReference, "yyyy-MM-dd HH:mm:ss", provider)

        If Not IO.File.Exists(Path.Combine(AppPath, "SourceScript", AssemblyName & ".dll")) Then
            Result = CompileScriptToDll2(Codigo, AssemblyName, references, Uid, Estacion, AppPath, ConnectionString, False)
            If Result <> "Ok." Then
                Return Result
            End If
        End If

        Try
            Dim dllFile As FileInfo
            dllFile = New FileInfo(FileDll)
            If dllFile.LastWriteTime < dateTimeLimite Then
                Result = CompileScriptToDll2(Codigo, AssemblyName, references, Uid, Estacion, AppPath, ConnectionString, False)
                If Result <> "Ok." Then
                    Return Result
                End If
            End If
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

    Public Sub activaEmulacionIE()
        Dim GF As New GlobalFunctions
        ' Calls SetBrowserEmulationVersion only when IsBrowserEmulationSet reports false, so an
        ' existing setting is left unchanged.
        If Not GF.IsBrowserEmulationSet Then GF.SetBrowserEmulationVersion(GlobalFunctions.BrowserEmulationVersion.Version10)
    End Sub


    ''' <summary>
    ''' Finds the first occurrence of sSeccion, trimmed and matched in any letter case, and collects
    ''' characters from there through the next ";" or the end of the string. It then removes that
    ''' exact text from sData. For example, "Data Source=x;Provider=SQLOLEDB;Initial Catalog=y" with
    ''' "provider" gives "Data Source=x;Initial Catalog=y". No match leaves sData unchanged.
    ''' </summary>
    Public Function RemoveSeccion(sData As String, sSeccion As String) As String
        Dim ByteActual As String = ""
        Dim Result As String = ""
        Dim xpos As Integer

        xpos = sData.ToLower.IndexOf(sSeccion.Trim.ToLower)
        If xpos >= 0 Then
            For Li = xpos To sData.Length - 1
                ByteActual = sData.Substring(Li, 1)
                Result = Result & ByteActual
                If ByteActual = ";" Then
                    Exit For
                End If
            Next
        End If
        If Result.Trim.Length > 0 Then
            ' Replace is case-sensitive and removes every copy of the collected text, but the
            ' search above only finds the first occurrence of the keyword.
            sData = sData.Replace(Result, "")
        End If
        Return sData
    End Function

    Public Function checkta(trick As String, uData As String) As Boolean
        ' Returns False straight away unless the first argument equals the fixed token.
        If trick <> "CEDARSTONE" Then Return False
        Dim rsaKeyInfo As String = "RSA_KEY_XML_PLACEHOLDER"

        Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider()
        rsa.FromXmlString(rsaKeyInfo)

        ' SignData needs the key loaded above to include private parameters. It signs the UTF-8
        ' bytes of uData with SHA1.
        Dim SignedHash() As Byte = rsa.SignData(System.Text.Encoding.UTF8.GetBytes(uData), "SHA1")
        Return CBool(ToBase64(SignedHash))
    End Function

    Public Function ToBase64(data() As Byte) As String
        If (data Is Nothing) Then
            ' Nothing is rejected explicitly rather than passed to Convert.
            Throw New ArgumentNullException("data")
        End If
        Return Convert.ToBase64String(data)
    End Function

    ''' <summary>
    ''' Lists every non-null property of every instance of the given WMI class as "Name,Value"
    ''' lines. The class name is placed directly into the WQL text, and exceptions reach the caller.
    ''' </summary>
    Public Function GetWMIInfo(wmiclass As String) As String
        Dim sResult As String = ""
        Using searcher As New ManagementObjectSearcher("select * from " & wmiclass)
            For Each share As ManagementObject In searcher.Get
                For Each pd As PropertyData In share.Properties
                    If pd.Value IsNot Nothing Then
                        sResult = sResult & pd.Name & "," & pd.Value.ToString() & vbCrLf
                    End If
                Next
            Next
        End Using
        Return sResult
    End Function

    ''' <summary>
    ''' Builds an identifier from the BIOS Manufacturer and SerialNumber values, in the order the
    ''' property collection returns them, followed by the ProcessorId of each processor. The text is
    ''' UTF-8 encoded and then Base64 encoded. Success is marked by the "Ok." prefix, and on any
    ''' failure the exception text is returned without that prefix.
    ''' </summary>
    Public Function GetUID() As String
        Dim sUid As String = ""
        Try
            Using searcher As New ManagementObjectSearcher("select * from Win32_BIOS")
                For Each share As ManagementObject In searcher.Get
                    For Each pd As PropertyData In share.Properties
                        If pd.Value IsNot Nothing Then
                            If pd.Name = "Manufacturer" Then
                                sUid = sUid & pd.Value.ToString()
                            End If
                            If pd.Name = "SerialNumber" Then
                                sUid = sUid & pd.Value.ToString()
                            End If
                        End If
                    Next
                Next
            End Using

            Using searcher As New ManagementObjectSearcher("select * from Win32_Processor")
                For Each share As ManagementObject In searcher.Get
                    For Each pd As PropertyData In share.Properties
                        If pd.Value IsNot Nothing Then
                            If pd.Name = "ProcessorId" Then
                                sUid = sUid & pd.Value.ToString()
                            End If
                        End If
                    Next
                Next
            End Using
            Return "Ok." & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(sUid))
        Catch ex As Exception
            Return ex.ToString
        End Try

    End Function


    ''' <summary>
    ''' Passes the connection string through RemoveSeccion for nine keyword sections in turn. Only
    ''' the first match of each keyword is removed, and the result is what the run methods hand to
    ''' scripts as ConnectionString.
    ''' </summary>
    Public Function SQLNetConnection(sConnection As String) As String
        sConnection = RemoveSeccion(sConnection, "use encryption")
        sConnection = RemoveSeccion(sConnection, "tag with")
        sConnection = RemoveSeccion(sConnection, "mars connection")
        sConnection = RemoveSeccion(sConnection, "datatypecompatibility")
        sConnection = RemoveSeccion(sConnection, "trust server")
        sConnection = RemoveSeccion(sConnection, "Use Procedure")
        sConnection = RemoveSeccion(sConnection, "provider")
        sConnection = RemoveSeccion(sConnection, "auto translate")
        sConnection = RemoveSeccion(sConnection, "Extended Properties")
        Return sConnection
    End Function

    Public Function currentUserActiveDirectory() As UserPrincipal
        Dim oUserPrincipal As UserPrincipal
        ' Not wrapped in a Try, so a failure to resolve the current principal reaches the caller.
        oUserPrincipal = UserPrincipal.Current
        Return oUserPrincipal
    End Function

    ''' <summary>
    ''' Reports True only if a read stream to a public web site can be opened, and any exception
    ''' gives False. Both the stream and the client are disposed on the way out.
    ''' </summary>
    Public Function CheckForInternetConnection() As Boolean
        Try
            Using client = New System.Net.WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks in a fixed order: the user must load, its RFC must match Cuenta, and its password
    ''' must match. Each check has its own message, and the first failure is returned. RFC is
    ''' compared trimmed and case-insensitively, while the password is compared trimmed but
    ''' case-sensitively.
    ''' </summary>
    Public Function IsUserValid(galviren As SolbeTra, Cuenta As String, usuario As String, Password As String) As String
        Dim miUsuario As usuarioscydaro

        miUsuario = New usuarioscydaro(galviren, usuario)
        If miUsuario.obtenerUsuario <> "Ok." Then
            Return "El usuario no existe"
        End If
        If miUsuario.RFC.Trim.ToUpper <> Cuenta.Trim.ToUpper Then
            Return "El usario no pertenece a la cuenta seleccionada"
        End If
        If miUsuario.password.Trim <> Password.Trim Then
            Return "No coincide el usuario y el password indicado"
        End If
        Return "Ok."
    End Function

    ''' <summary>
    ''' Applies the same existence and account checks as IsUserValid, skips the password, and
    ''' returns "Ok." followed directly by the user's permission string. Callers strip the
    ''' three-character prefix before using permiso.
    ''' </summary>
    Public Function gruposCydaRo(galviren As SolbeTra, Cuenta As String, Usuario As String) As String
        Dim miUsuario As usuarioscydaro

        miUsuario = New usuarioscydaro(galviren, Usuario)
        If miUsuario.obtenerUsuario <> "Ok." Then
            Return "El usuario no existe"
        End If
        If miUsuario.RFC.Trim.ToUpper <> Cuenta.Trim.ToUpper Then
            Return "El usario no pertenece a la cuenta seleccionada"
        End If
        Return "Ok." & miUsuario.permisos
    End Function


    ''' <summary>
    ''' Reads the zero-based character at nPermiso from a permission string of at least 200
    ''' characters. Shorter strings always give False. For example, a string with "1" at index 5
    ''' gives True for nPermiso 5. A negative index or one past the end makes Substring throw.
    ''' </summary>
    Public Shared Function permiso(nPermiso As Integer, permisos As String) As Boolean
        If permisos.Length < 200 Then
            Return False
        End If
        If permisos.Substring(nPermiso, 1) = "1" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends one request with a fresh cookie container, a 60-second timeout and redirects allowed.
    ''' Only the exact method "POST" sends a body, and that body is form-encoded with ASCII, which
    ''' turns non-ASCII characters into "?". A 200 response returns the body, any other successful
    ''' status returns "", and failures return "Error: " plus the message. The response is closed in
    ''' the Finally block.
    ''' </summary>
    Public Function WRequest(URL As String, method As String, POSTdata As String) As String
        Dim responseData As String = ""
        Try
            Dim hwrequest As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(URL), System.Net.HttpWebRequest)
            Dim hwresponse As System.Net.HttpWebResponse
            Dim cookieJar As New System.Net.CookieContainer()
            hwrequest.CookieContainer = cookieJar
            hwrequest.Accept = "*/*"
            hwrequest.AllowAutoRedirect = True
            hwrequest.UserAgent = "http_requester/0.1"
            hwrequest.Timeout = 60000
            hwrequest.Method = method
            If hwrequest.Method = "POST" Then
                hwrequest.ContentType = "application/x-www-form-urlencoded"
                Dim encoding As New System.Text.ASCIIEncoding()
                Dim postByteArray() As Byte = encoding.GetBytes(POSTdata)
                hwrequest.ContentLength = postByteArray.Length
                Dim postStream As System.IO.Stream = hwrequest.GetRequestStream()
                postStream.Write(postByteArray, 0, postByteArray.Length)
                postStream.Close()
            End If
            hwresponse = DirectCast(hwrequest.GetResponse(), System.Net.HttpWebResponse)
            Try
                If hwresponse.StatusCode = System.Net.HttpStatusCode.OK Then
                    Dim responseStream As System.IO.StreamReader = New System.IO.StreamReader(hwresponse.GetResponseStream())
                    responseData = responseStream.ReadToEnd()
                End If
            Finally
                hwresponse.Close()
            End Try
        Catch e As System.Net.WebException
            If e.Response IsNot Nothing Then e.Response.Close()
            responseData = "Error: " & e.Message
        Catch e As Exception
            responseData = "Error: " & e.Message
        End Try

        Return responseData
    End Function

    ''' <summary>
    ''' Same request shape as WRequest, plus a Bearer Authorization header. The body is encoded as
    ''' UTF-8, so non-ASCII characters are kept, and errors carry the full exception text instead of
    ''' only the message.
    ''' </summary>
    Public Function WRequestOAuth(URL As String, method As String, POSTdata As String, AccessToken As String) As String
        Dim responseData As String = ""
        Try
            Dim hwrequest As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(URL), System.Net.HttpWebRequest)
            Dim hwresponse As System.Net.HttpWebResponse
            Dim cookieJar As New System.Net.CookieContainer()
            hwrequest.CookieContainer = cookieJar
            hwrequest.Accept = "*/*"
            hwrequest.AllowAutoRedirect = True
            hwrequest.UserAgent = "http_requester/0.1"
            hwrequest.Timeout = 60000
            hwrequest.Method = method

            hwrequest.Headers.Add("Authorization", "Bearer " & AccessToken)

            If hwrequest.Method = "POST" Then
                hwrequest.ContentType = "application/x-www-form-urlencoded"
                Dim encoding As New System.Text.UTF8Encoding()
                Dim postByteArray() As Byte = encoding.GetBytes(POSTdata)
                hwrequest.ContentLength = postByteArray.Length
                Dim postStream As System.IO.Stream = hwrequest.GetRequestStream()
                postStream.Write(postByteArray, 0, postByteArray.Length)
                postStream.Close()
            End If
            hwresponse = DirectCast(hwrequest.GetResponse(), System.Net.HttpWebResponse)

            If hwresponse.StatusCode = System.Net.HttpStatusCode.OK Then
                Dim responseStream As System.IO.StreamReader = New System.IO.StreamReader(hwresponse.GetResponseStream())
                responseData = responseStream.ReadToEnd()
            End If
            hwresponse.Close()
        Catch e As Exception
            responseData = "Error: " & e.ToString
        End Try

        Return responseData
    End Function

    ''' <summary>
    ''' Runs three steps and stops at the first failure. The Data XML is parsed only to check its
    ''' structure, then the sales row is inserted or updated, then the data is uploaded under the
    ''' lowercased container and file names. Because of this order, an upload failure happens after
    ''' the sales row has already been written.
    ''' </summary>
    Public Function insertarPOSString(rfc As String, guid As String, container As String, file As String, Data As String) As String
        Dim xmlDoc As New XmlDocument()
        Try
            xmlDoc.LoadXml(Data)
        Catch ex As Exception
            Return "Error en la estructura del XML -->" & ex.ToString
        End Try
        Try
            Dim miVenta As New iVentas(rfc, guid)
            miVenta.insertOrUpdate()
        Catch ex As Exception
            Return "Error insertar en la tabla ventas -->" & ex.ToString
        End Try
        Try
            Dim miStorage As POSStorage
            miStorage = New POSStorage(rfc, container.Trim.ToLower)
            miStorage.upload(file.ToLower, Data)
        Catch ex As Exception
            Return "Error al subir al Storage:" & ex.ToString & " ==>Datos:" & Data
        End Try
        Return "Ok."
    End Function

    Public Function String2DataTable(xmlData As String) As DataTable
        ' The raw XML is written to the console before parsing.
        Console.WriteLine(xmlData)
        Dim sr As New IO.StringReader(xmlData)
        Dim ds As New DataSet
        Dim settings As New XmlReaderSettings()
        ' DTDs are refused and no resolver is set, so the reader does not fetch or expand external
        ' definitions.
        settings.DtdProcessing = DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Using reader As XmlReader = XmlReader.Create(sr, settings)
            ds.ReadXml(reader)
        End Using
        ' XML that produces no tables makes Tables(0) throw.
        Return ds.Tables(0)
    End Function

    Public Function obtieneString(container As String, fileName As String) As String
        Try
            Dim miStorage As storageTool
            miStorage = New storageTool(container, container.ToLower)
            Return miStorage.downloadString(fileName)
        Catch ex As Exception
            ' Failures come back as "Error:" text, so callers cannot tell them apart from a stored
            ' value that begins the same way.
            Return "Error:" & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Signs the UTF-8 bytes of codigo with SHA1 and returns "Ok." followed by the Base64
    ''' signature. A wrong token or any exception returns "", so callers test for the "Ok." prefix.
    ''' </summary>
    Public Function verificaLicencia(Trick As String, codigo As String) As String
        Try
            Dim rsaKeyInfo As String = "RSA_KEY_XML_PLACEHOLDER"
            Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider()
            If Trick <> "CEDARHOLLOW" Then Return ""
            rsa.FromXmlString(rsaKeyInfo)
            Dim SignedHash() As Byte = rsa.SignData(System.Text.Encoding.UTF8.GetBytes(codigo), "SHA1")
            Return "Ok." & ToBase64(SignedHash)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function registroEnLinea(Trick As String, sSerie As String, codigo As String, email As String) As String
        Dim miRegistro As New Registros2012.Registros2012
        ' All arguments are forwarded unchanged, and the result is returned as is.
        Return miRegistro.Registro2012(Trick, sSerie, codigo, email)
    End Function

    ''' <summary>
    ''' Returns the ProcessorId of the first processor found. When that is two characters or fewer
    ''' after trimming, it returns the Base64 of the machine name with any "==" removed instead. For
    ''' example, "ABCD" encodes to "QUJDRA==" and gives "QUJDRA". Any exception, including a null
    ''' ProcessorId, gives "VM".
    ''' </summary>
    Public Function cpuId() As String
        Dim cpuInfo As String
        Try
            Dim mc As ManagementClass = New ManagementClass("Win32_Processor")
            Dim moc As ManagementObjectCollection = mc.GetInstances()
            cpuInfo = String.Empty
            For Each mo As ManagementObject In moc
                If cpuInfo = String.Empty Then
                    cpuInfo = mo.Properties("ProcessorId").Value.ToString()
                End If
            Next
            If cpuInfo.Trim.Length <= 2 Then
                cpuInfo = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes( _
                                My.Computer.Name _
                           )).Replace("==", "")
            End If
            Return cpuInfo
        Catch ex As Exception
            Return "VM"
        End Try
    End Function

End Class
