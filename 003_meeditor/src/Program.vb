''' <summary>
''' Start of meeditor.exe as SolbeTra.iniciaEditor launches it, with the arguments formato, uid,
''' estación, AppPath, references and connection string.
''' </summary>
Module Program
    Sub Main(args As String())
        Application.Run(New frmEditor(args(0), args(1), args(2), args(3), args(5), New SolbeTra.SolbeTra, Nothing))
    End Sub
End Module
