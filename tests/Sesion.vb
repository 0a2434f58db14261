Imports System.Reflection

''' <summary>
''' A SolbeTra behind the licence check, as StartGalviRen leaves it once a licence is granted (none can be had here, so
''' only a test sets it): access granted, with its account (m_rfc) and the RFC it bills for, here one value.
''' </summary>
Public Module Sesion
    Public Function TrasLaLicencia(rfc As String) As SolbeTra.SolbeTra
        Dim g As New SolbeTra.SolbeTra
        GetType(SolbeTra.SolbeTra).GetField("AccessGranted", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(g, True)
        GetType(SolbeTra.SolbeTra).GetField("m_rfc", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(g, rfc)
        g.SetrfcFacturacion(rfc)
        Return g
    End Function
End Module
