Public Class SyntaxCreator
    Private _CodeText As String

    Public Function GetCodeText() As String
        Return _CodeText
    End Function

    Public Sub SetCodeText(autoPropertyValue As String)
        _CodeText = autoPropertyValue
    End Sub


    Public Sub getBlocks()

        Dim index As Integer = 0
        'Obtener Importaciones
        index = parser(_CodeText, index, 1, "Imports", "", blockType._Import, _Parts)
        'Obtener nameSpaces
        index = parser(_CodeText, index, 1, "NameSpace", "End NameSpace", blockType._namespace, _Parts)

    End Sub
    ''' <summary>
    ''' Parsea un bloque de texto de acuerdo a un bloque cerrado por etiquetas de inicio y fin
    ''' </summary>
    ''' <param name="code">Todo el codigo</param>
    ''' <param name="startLine">Indice de lineas donde se debe empezar analizar el codigo</param>
    ''' <param name="sStart">Linea que indica que un bloque va a empezar</param>
    ''' <param name="sEnd">Linea que indica que un bloque va a finalizar</param>
    ''' <param name="blockType">Tipo de bloque a analizar</param>
    ''' <returns>Indice en la que terminó de analizar el bloque</returns>
    Private Function parser(code As String, startLine As Integer,
                            elementName As Integer,
                            sStart As String, sEnd As String,
                            blockType As SyntaxCreator.blockType,
                            Part As List(Of codeParts)) As Integer
        Dim Lines() As String = code.Split(vbCrLf)
        Dim countblocks As Integer = 0
        Dim index As Integer = 0
        Dim lastFinalLine As Integer = startLine - 1
        For index = startLine To Lines.Length - 1
            Dim Line As String = Lines(index)
            ' Runs of spaces or tabs become one space, so Split gives the keyword first and the
            ' name at elementName, e.g. "Imports    System.Text" gives {"Imports", "System.Text"}.
            ' A matching line with no name word raises IndexOutOfRangeException at
            ' LineOptions(elementName).
            Line = System.Text.RegularExpressions.Regex.Replace(Line, "\s+", " ").Trim
            Dim LineOptions() As String = Line.Split(" ")
            If String.IsNullOrEmpty(sEnd) Then
                'Si no se indica etiqueta final, se marcara el bloque parseando la linea con la etiqueta inicial
                If Lines(index).Trim.ToLower.StartsWith(sStart.Trim.ToLower) Then


                    ' Index is the block's number within this call and starts again at 0 on each
                    ' call.
                    Dim pt As New codeParts(New String() {Line}, blockType, "", index, index, LineOptions(elementName), countblocks)
                    countblocks += 1

                    Part.Add(pt)

                    lastFinalLine = index

                End If

            Else
                If Lines(index).Trim.ToLower.StartsWith(sStart.Trim.ToLower) Then

                    Dim blockText As String = ""
                    Dim lastIndexBlock As Integer = 0
                    ' If no end line is found, the loop finishes with lastIndexBlock equal to
                    ' Lines.Length, one past the last line.
                    For lastIndexBlock = index + 1 To Lines.Length - 1
                        blockText &= Lines(lastIndexBlock) & vbCrLf
                        blockText = System.Text.RegularExpressions.Regex.Replace(blockText, "\s{2,}", " ").Trim
                        If Lines(lastIndexBlock).Trim.ToLower.StartsWith(sEnd.Trim.ToLower) Then
                            Exit For
                        End If
                    Next

                    Dim pt As New codeParts(New String() {Line}, blockType, "", index, lastIndexBlock, LineOptions(elementName), countblocks)
                    countblocks += 1

                    Part.Add(pt)


                End If

            End If

        Next

        ' This is the line after the last single-line block. With no match it is
        ' startLine.
        Return lastFinalLine + 1
    End Function

    Private _Parts As List(Of codeParts) = New List(Of codeParts)

    ''' <summary>
    ''' Clase donde se encuentran definidas las partes del código
    ''' </summary>
    Private Class codeParts
        Public lines As List(Of String)
        Public lineType As blockType
        Public Coment As String
        Public startLine As Integer
        Public endLine As Integer
        Public varType As String
        Public Index As Integer
        Public _Parts As List(Of codeParts) = New List(Of codeParts)
        ''' <summary>
        ''' Crear parte de codigo
        ''' </summary>
        ''' <param name="CodeLines">Lineas de codigo del bloque</param>
        ''' <param name="lType">Tipo de bloque</param>
        ''' <param name="Coment">Comentario que acompañan al bloque</param>
        ''' <param name="StartLine">Linea en la que inicia el bloque</param>
        ''' <param name="EndLine">Linea donde termina el bloque</param>
        Public Sub New(CodeLines() As String, lType As blockType, Coment As String, StartLine As Integer, EndLine As Integer, varType As String, Index As Integer)
            Me.lines = New List(Of String)

            For Each li As String In CodeLines
                Me.lines.Add(li.Trim)
            Next

            Me.lineType = lType
            Me.Coment = Coment
            Me.startLine = StartLine
            Me.endLine = EndLine
            Me.varType = varType
            Me.Index = Index
        End Sub
    End Class
    ''' <summary>
    ''' Enumeradores donde se se encuentran los tipos de bloques de código
    ''' </summary>
    Private Enum blockType
        _Import
        _namespace
        _class
        _function
        _procedure
        _event
        _emum
        _while
        _for
        _if
        _case
        _Comment
        _variable
    End Enum

End Class
