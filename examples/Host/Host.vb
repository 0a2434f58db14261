''' <summary>
''' Does the POS host's part, no more: creates a back-end COM class by its ProgId, calls its methods
''' late-bound with the arguments of the command line, one call after another on the same object,
''' and prints what each gives back. A control is shown on a form; while a window is open (the
''' control's, or one a call opened) the program keeps running.
''' Usage: mono Host.exe ProgId method [arguments...] [-- method [arguments...]]...
''' </summary>
Module Host
    Sub Main(args As String())
        Dim o As Object = CreateObject(args(0))
        If TypeOf o Is Control Then
            Dim f As New Form With {.Text = args(0)}
            o.Dock = DockStyle.Fill
            f.Controls.Add(o)
            f.Show()
        End If
        Dim llamada As New List(Of String)
        For Each a As String In args.Skip(1).Concat({"--"})
            If a <> "--" Then
                llamada.Add(a)
            Else
                Console.WriteLine(CallByName(o, llamada(0), CallType.Method, llamada.Skip(1).ToArray()))
                llamada.Clear()
            End If
        Next
        While Application.OpenForms.Count > 0
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' There is no COM registry here: the class is looked up in the assemblies beside this program
    ''' by its ProgId attribute, or by its full name, which is the ProgId COM gives a class without one.
    ''' </summary>
    Function CreateObject(progId As String) As Object
        For Each dll As String In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            Try
                For Each t As Type In Reflection.Assembly.LoadFrom(dll).GetExportedTypes()
                    Dim p = t.GetCustomAttributes(GetType(Runtime.InteropServices.ProgIdAttribute), False).Cast(Of Runtime.InteropServices.ProgIdAttribute).FirstOrDefault()
                    If String.Equals(If(p Is Nothing, t.FullName, p.Value), progId, StringComparison.OrdinalIgnoreCase) Then Return Activator.CreateInstance(t)
                Next
            Catch ex As Exception
                ' A file that does not load holds none of the program's classes.
            End Try
        Next
        Throw New ArgumentException("No class has the ProgId " & progId)
    End Function
End Module
