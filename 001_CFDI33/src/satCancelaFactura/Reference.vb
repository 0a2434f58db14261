Imports System.Xml.Serialization

Namespace satCancelaFactura

    '''<remarks/>
    Public Delegate Sub CancelaCFDCompletedEventHandler(ByVal sender As Object, ByVal e As CancelaCFDCompletedEventArgs)

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code")>
    Partial Public Class CancelaCFDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the values handed back by the asynchronous CancelaCFD call. Result reads only its
        ''' first element.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly builds these arguments. exception, cancelled and
        ''' userState go to AsyncCompletedEventArgs, which Result checks before it touches results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As Acuse
            Get
                ' AsyncCompletedEventArgs throws here if the call was cancelled
                ' (InvalidOperationException) or failed (TargetInvocationException wrapping the
                ' error). A completion handler should therefore check Error and Cancelled before
                ' reading Result.
                Me.RaiseExceptionIfNecessary
                ' The first returned value is the acknowledgement. Anything that is not an Acuse
                ' makes CType throw InvalidCastException.
                Return CType(Me.results(0), Acuse)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://cancelacfd.sat.gob.mx"),
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://cancelacfd.sat.gob.mx", IsNullable:=False)>
    Partial Public Class Cancelacion

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Folios")>
        Public Property Folios() As CancelacionFolios()

        '''<remarks>Read as XmlAnyElement: Mono's XmlSerializer reads an XmlElement-typed element member as its first child only.</remarks>
        <System.Xml.Serialization.XmlAnyElementAttribute("Signature", [Namespace]:="http://www.w3.org/2000/09/xmldsig#")>
        Public Property Signature() As System.Xml.XmlElement

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property RfcEmisor() As String

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Fecha() As Date
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://cancelacfd.sat.gob.mx")>
    Partial Public Class CancelacionFolios

        '''<remarks/>
        Public Property UUID() As String
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cancelacfd.sat.gob.mx")>
    Partial Public Class Acuse

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property CodEstatus() As String
    End Class

End Namespace
