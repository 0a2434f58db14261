Imports System.IO
Imports System.Text
''' <summary>
''' TextWriter that appends everything written to it onto the given RichTextBox, so it can be passed
''' wherever a TextWriter is expected and its output shows in the control.
''' </summary>
Public Class ControlWriter
    Inherits TextWriter
    Private textbox As RichTextBox
    Public Sub New(ByVal t As RichTextBox)
        textbox = t
    End Sub
    Public Overrides Sub Write(ByVal value As Char)
        textbox.AppendText(value)
    End Sub

    Public Overrides Sub Write(ByVal value As String)
        textbox.AppendText(value)
    End Sub

    ''' <summary>
    ''' Appends a CRLF pair after the text; base TextWriter overloads not overridden here reach the
    ''' box through Write(Char).
    ''' </summary>
    Public Overrides Sub WriteLine(ByVal value As String)
        textbox.AppendText(value & vbCrLf)
    End Sub

    Public Overrides ReadOnly Property Encoding As Encoding
        Get
            ' Only reported to callers, because text goes straight to the control and is never
            ' encoded.
            Return System.Text.Encoding.ASCII
        End Get
    End Property
End Class
