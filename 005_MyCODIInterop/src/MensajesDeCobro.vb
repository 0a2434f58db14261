''' <summary>
''' Mensajes de cobro CoDi que se envían como JSON al servicio MyCODI; los nombres de los miembros son las claves del JSON.
''' </summary>
Public Class mensajeDeCobro
    ''' <summary>
    ''' Declared Integer, so it serializes as a JSON number, unlike every field of the operation
    ''' data, which is a string; amounts and dates must be formatted as text before they are
    ''' assigned.
    ''' </summary>
    Public Property tipoDePago As Integer
    Public Property datosDeoperacion As DatosDeOperacion
End Class

''' <summary>
''' Widest of the three operation-data shapes. DatosDeOperacionQR lacks the three beneficiary fields
''' and u_id. DatosDeOperacionQR22 keeps those but has a single numeroDeReferencia and no phone,
''' date or service type.
''' </summary>
Public Class DatosDeOperacion
    Public Property numeroCelular As String
    Public Property concepto As String
    Public Property fechaSolicitud As String
    Public Property monto As String
    Public Property tipoDeservicio As String
    Public Property numeroDeReferenciaUno As String
    Public Property numeroDeReferenciaDos As String
    Public Property numeroDeReferenciaTres As String
    Public Property tipoDecuentaBeneficiariaDos As String
    Public Property cuentaBeneficiarioDos As String
    Public Property nombreBeneficiarioDos As String
    Public Property u_id As String
End Class

''' <summary>
''' Same tipoDePago as mensajeDeCobro but with DatosDeOperacionQR, so a message built from it has no
''' beneficiary or u_id keys at all.
''' </summary>
Public Class mensajeDeCobroQR
    Public Property tipoDePago As Integer
    Public Property datosDeoperacion As DatosDeOperacionQR
End Class

Public Class DatosDeOperacionQR
    Public Property numeroCelular As String
    Public Property concepto As String
    Public Property fechaSolicitud As String
    Public Property monto As String
    Public Property tipoDeservicio As String
    Public Property numeroDeReferenciaUno As String
    Public Property numeroDeReferenciaDos As String
    Public Property numeroDeReferenciaTres As String
End Class

Public Class mensajeDeCobroQR22
    Public Property tipoDePago As Integer
    Public Property datosDeoperacion As DatosDeOperacionQR22
End Class

Public Class DatosDeOperacionQR22
    Public Property cuentaBeneficiarioDos As String
    Public Property monto As String
    Public Property nombreBeneficiarioDos As String
    Public Property numeroDeReferencia As String
    Public Property tipoDecuentaBeneficiariaDos As String
    Public Property u_id As String
    Public Property concepto As String
End Class
