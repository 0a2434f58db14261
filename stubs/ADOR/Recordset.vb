' Stand-in for the COM ADO library ADOR (msador15): an in-memory, fabricated Recordset. Only the
' members the project calls are here. Rows live in a list; there is no provider or connection.

''' <summary>
''' The members the project reaches through CType(recordset, ADOR._Recordset).
''' </summary>
Public Interface _Recordset
    Sub Open(Source As Object, ActiveConnection As Object, CursorType As CursorTypeEnum, LockType As LockTypeEnum, Options As Integer)
    Sub AddNew(Optional FieldList As Object = Nothing, Optional Values As Object = Nothing)
End Interface

''' <summary>
''' A fabricated recordset: append the fields, Open with no source, then AddNew a row and set
''' Fields(i).Value for each record. The record just added is the current one.
''' </summary>
Public Class Recordset
    Implements _Recordset

    Private ReadOnly m_fields As Fields
    Private ReadOnly m_rows As New List(Of Object())
    Private m_position As Integer = -1
    Private m_open As Boolean

    Public Sub New()
        m_fields = New Fields(Me)
    End Sub

    Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseClient

    Public ReadOnly Property Fields As Fields
        Get
            Return m_fields
        End Get
    End Property

    ''' <summary>
    ''' Only a fabricated recordset is supported: Source and ActiveConnection must be missing or
    ''' Nothing, and at least one field must have been appended.
    ''' </summary>
    Public Sub Open(Source As Object, ActiveConnection As Object, CursorType As CursorTypeEnum, LockType As LockTypeEnum, Options As Integer) Implements _Recordset.Open
        If m_open Then Throw New InvalidOperationException("The recordset is already open.")
        If Not IsOmitted(Source) OrElse Not IsOmitted(ActiveConnection) Then
            Throw New NotSupportedException("Only a recordset built from appended fields can be opened.")
        End If
        If m_fields.Count = 0 Then Throw New InvalidOperationException("No fields were appended before Open.")
        m_open = True
        m_rows.Clear()
        m_position = -1
    End Sub

    ''' <summary>
    ''' Adds an empty record (every value DBNull) and makes it current. FieldList and Values, when
    ''' given, are a field name or index and its value, or two arrays of them.
    ''' </summary>
    Public Sub AddNew(Optional FieldList As Object = Nothing, Optional Values As Object = Nothing) Implements _Recordset.AddNew
        CheckOpen()
        Dim row(m_fields.Count - 1) As Object
        For i As Integer = 0 To row.Length - 1
            row(i) = DBNull.Value
        Next
        m_rows.Add(row)
        m_position = m_rows.Count - 1
        If IsOmitted(FieldList) Then Return
        If TypeOf FieldList Is Array Then
            Dim names As Array = DirectCast(FieldList, Array)
            Dim vals As Array = DirectCast(Values, Array)
            If vals Is Nothing OrElse vals.Length <> names.Length Then
                Throw New ArgumentException("FieldList and Values must have the same number of items.")
            End If
            For i As Integer = 0 To names.Length - 1
                m_fields(names.GetValue(i)).Value = vals.GetValue(i)
            Next
        Else
            m_fields(FieldList).Value = Values
        End If
    End Sub

    Public ReadOnly Property RecordCount As Integer
        Get
            CheckOpen()
            Return m_rows.Count
        End Get
    End Property

    Public Sub MoveFirst()
        CheckOpen()
        If m_rows.Count = 0 Then Throw New InvalidOperationException("The recordset has no records.")
        m_position = 0
    End Sub

    Friend Function GetValue(index As Integer) As Object
        Return CurrentRow()(index)
    End Function

    Friend Sub SetValue(index As Integer, value As Object)
        CurrentRow()(index) = value
    End Sub

    Friend ReadOnly Property IsOpen As Boolean
        Get
            Return m_open
        End Get
    End Property

    Private Function CurrentRow() As Object()
        CheckOpen()
        If m_position < 0 OrElse m_position >= m_rows.Count Then
            Throw New InvalidOperationException("There is no current record.")
        End If
        Return m_rows(m_position)
    End Function

    Private Sub CheckOpen()
        If Not m_open Then Throw New InvalidOperationException("The recordset is not open.")
    End Sub

    Private Shared Function IsOmitted(value As Object) As Boolean
        Return value Is Nothing OrElse TypeOf value Is System.Reflection.Missing
    End Function
End Class

''' <summary>
''' The field definitions of a Recordset. Items are found by position or by name (not case
''' sensitive).
''' </summary>
Public Class Fields
    Private ReadOnly m_owner As Recordset
    Private ReadOnly m_items As New List(Of Field)

    Friend Sub New(owner As Recordset)
        m_owner = owner
    End Sub

    Friend ReadOnly Property Count As Integer
        Get
            Return m_items.Count
        End Get
    End Property

    ''' <summary>
    ''' Only before Open. As in ADO, FieldValue has no effect on a Recordset's fields.
    ''' </summary>
    Public Sub Append(Name As String, Type As DataTypeEnum, Optional DefinedSize As Integer = 0, Optional Attrib As FieldAttributeEnum = FieldAttributeEnum.adFldUnspecified, Optional FieldValue As Object = Nothing)
        If m_owner.IsOpen Then Throw New InvalidOperationException("Fields cannot be appended to an open recordset.")
        If String.IsNullOrEmpty(Name) Then Throw New ArgumentException("A field needs a name.", NameOf(Name))
        For Each f As Field In m_items
            If String.Equals(f.Name, Name, StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("A field named " & Name & " already exists.", NameOf(Name))
            End If
        Next
        Dim nullable As Boolean = Attrib <> FieldAttributeEnum.adFldUnspecified AndAlso (Attrib And FieldAttributeEnum.adFldIsNullable) <> 0
        m_items.Add(New Field(m_owner, m_items.Count, Name, nullable))
    End Sub

    Default Public ReadOnly Property Item(Index As Object) As Field
        Get
            If TypeOf Index Is String Then
                For Each f As Field In m_items
                    If String.Equals(f.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return f
                Next
                Throw New ArgumentException("No field is named " & CStr(Index) & ".")
            End If
            Dim i As Integer = Convert.ToInt32(Index)
            If i < 0 OrElse i >= m_items.Count Then Throw New ArgumentOutOfRangeException(NameOf(Index))
            Return m_items(i)
        End Get
    End Property
End Class

''' <summary>
''' One column of a Recordset. Value reads and writes the current record.
''' </summary>
Public Class Field
    Private ReadOnly m_owner As Recordset
    Private ReadOnly m_index As Integer
    Private ReadOnly m_nullable As Boolean

    Friend Sub New(owner As Recordset, index As Integer, fieldName As String, nullable As Boolean)
        m_owner = owner
        m_index = index
        Name = fieldName
        m_nullable = nullable
    End Sub

    Friend ReadOnly Property Name As String

    ''' <summary>
    ''' Nothing is stored as DBNull. A null value is refused unless the field was appended with
    ''' adFldIsNullable.
    ''' </summary>
    Public Property Value As Object
        Get
            Return m_owner.GetValue(m_index)
        End Get
        Set(value As Object)
            If value Is Nothing Then value = DBNull.Value
            If TypeOf value Is DBNull AndAlso Not m_nullable Then
                Throw New InvalidOperationException("Field " & Name & " does not accept null values.")
            End If
            m_owner.SetValue(m_index, value)
        End Set
    End Property
End Class
