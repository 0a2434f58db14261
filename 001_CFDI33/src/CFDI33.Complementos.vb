' Builds and exports the complements of a CFDI 3.3 document held in this class's fields, and
' forwards other work to remote services. incapacidades and OtrosPagos append entries to the
' shared nomina object, so nomina must exist before either is called. The notary complement is
' built in steps: CreaNotario creates notariospublicos, and DatosInmueble, DatosOperacion,
' DatosEnajenante and DatosAdquiriente fill it in. They dereference that object without creating
' it, so CreaNotario must run first. Each ...XML function turns one complement into a one-line XML
' fragment, or returns an empty string when that complement was never set. The remaining members
' call a web-service proxy, run queries on a remote SQLite service for the RFC, or write raw text
' to a TCP socket or a serial port.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Linq
Imports System.Net.Sockets
Imports SSLMain.FuncionesComprobante
Imports SSLMain.SScfdisDB33
Imports System.Security.Cryptography

Partial Public Class CFDI33

    ''' <summary>
    ''' Appends one disability entry to nomina.Incapacidades and leaves earlier entries untouched.
    ''' nomina itself must already exist, and a Nothing TipoIncapacidad throws when Trim is called
    ''' on it.
    ''' </summary>
    Public Sub incapacidades(ByVal DiasIncapacidad As Integer, ByVal TipoIncapacidad As String, ByVal Importe As Decimal)
        Dim Cantidad As Integer

        ' The array is Nothing until the first entry is added, so its count starts at 0 and not at
        ' the length of an empty array.
        If IsNothing(nomina.Incapacidades) Then
            Cantidad = 0
        Else
            Cantidad = nomina.Incapacidades.Count()
        End If

        ' ReDim Preserve takes an upper bound, so the array grows to Cantidad+1 slots and keeps
        ' its contents. For example, with 2 entries Cantidad is 2, the array grows to indexes
        ' 0..2, and the new entry goes at index 2.
        ReDim Preserve nomina.Incapacidades(Cantidad)

        nomina.Incapacidades(Cantidad) = New NominaIncapacidad
        nomina.Incapacidades(Cantidad).DiasIncapacidad = DiasIncapacidad
        ' Codes are trimmed and lowercased before they are compared, so " 02 " matches. A code
        ' other than 01, 02 or 03 leaves TipoIncapacidad at the new object's default value.
        If TipoIncapacidad.Trim.ToLower = "01" Then nomina.Incapacidades(Cantidad).TipoIncapacidad = c_TipoIncapacidad.Item01
        If TipoIncapacidad.Trim.ToLower = "02" Then nomina.Incapacidades(Cantidad).TipoIncapacidad = c_TipoIncapacidad.Item02
        If TipoIncapacidad.Trim.ToLower = "03" Then nomina.Incapacidades(Cantidad).TipoIncapacidad = c_TipoIncapacidad.Item03
        ' Under the XmlSerializer Specified convention, setting this flag makes ImporteMonetario
        ' appear in the output. Without it, the amount would be dropped.
        nomina.Incapacidades(Cantidad).ImporteMonetarioSpecified = True
        nomina.Incapacidades(Cantidad).ImporteMonetario = Importe
    End Sub

    ''' <summary>
    ''' Appends one other-payment entry and adds Importe to nomina.TotalOtrosPagos. SubsidioCausado
    ''' is used only for type 002, and Anio, RemanenteSalFav and SaldoAFavor only for type 004.
    ''' Other types ignore these values.
    ''' </summary>
    Public Sub OtrosPagos(ByVal TipoOtroPago As String, ByVal Clave As String, ByVal Concepto As String, ByVal Importe As Decimal, SubsidioCausado As Decimal, Anio As Int16, RemanenteSalFav As Decimal, SaldoAFavor As Decimal)
        Dim Cantidad As Integer

        If IsNothing(nomina.OtrosPagos) Then
            Cantidad = 0
        Else
            Cantidad = nomina.OtrosPagos.Count()
        End If

        ReDim Preserve nomina.OtrosPagos(Cantidad)

        nomina.OtrosPagos(Cantidad) = New NominaOtroPago
        If TipoOtroPago.Trim.ToLower = "001" Then nomina.OtrosPagos(Cantidad).TipoOtroPago = c_TipoOtroPago.Item001
        If TipoOtroPago.Trim.ToLower = "002" Then nomina.OtrosPagos(Cantidad).TipoOtroPago = c_TipoOtroPago.Item002
        If TipoOtroPago.Trim.ToLower = "003" Then nomina.OtrosPagos(Cantidad).TipoOtroPago = c_TipoOtroPago.Item003
        If TipoOtroPago.Trim.ToLower = "004" Then nomina.OtrosPagos(Cantidad).TipoOtroPago = c_TipoOtroPago.Item004
        If TipoOtroPago.Trim.ToLower = "999" Then nomina.OtrosPagos(Cantidad).TipoOtroPago = c_TipoOtroPago.Item999
        nomina.OtrosPagos(Cantidad).Clave = Clave
        nomina.OtrosPagos(Cantidad).Concepto = Concepto
        nomina.OtrosPagos(Cantidad).Importe = Importe
        ' The employment-subsidy child node is created only for type 002, so the serializer writes
        ' it only for that type.
        If TipoOtroPago.Trim.ToLower = "002" Then
            nomina.OtrosPagos(Cantidad).SubsidioAlEmpleo = New NominaOtroPagoSubsidioAlEmpleo()
            nomina.OtrosPagos(Cantidad).SubsidioAlEmpleo.SubsidioCausado = SubsidioCausado
        End If
        ' The balance-compensation child node is created only for type 004, and it carries the
        ' year, the remaining balance and the balance in favour.
        If TipoOtroPago.Trim.ToLower = "004" Then
            nomina.OtrosPagos(Cantidad).CompensacionSaldosAFavor = New NominaOtroPagoCompensacionSaldosAFavor()
            nomina.OtrosPagos(Cantidad).CompensacionSaldosAFavor.Año = Anio
            nomina.OtrosPagos(Cantidad).CompensacionSaldosAFavor.RemanenteSalFav = RemanenteSalFav
            nomina.OtrosPagos(Cantidad).CompensacionSaldosAFavor.SaldoAFavor = SaldoAFavor
        End If
        ' Adds to the running total and never recomputes it. Two calls with 100 and 50 raise the
        ' total by 150 on top of whatever it already held.
        nomina.TotalOtrosPagos += Importe
    End Sub

    ''' <summary>
    ''' Serializes the ine complement. Passing a namespaces object with a single prefix mapping
    ''' makes XmlSerializer use "ine" as the prefix and leaves out its default xsi/xsd declarations.
    ''' </summary>
    Public Function ineXML() As String
        Dim xSer As XmlSerializer
        Dim sWriter As StringWriter
        Dim xWriter As XmlTextWriter
        Dim xName As XmlSerializerNamespaces
        ' An unset complement yields an empty string instead of an exception, so callers can
        ' request every complement and skip the empty ones.
        If ine Is Nothing Then Return ""
        xSer = New XmlSerializer(GetType(INE))
        sWriter = New StringWriter()
        xWriter = New XmlTextWriter(sWriter)
        xName = New XmlSerializerNamespaces()
        xName.Add("ine", "http://www.sat.gob.mx/ine")
        ' Formatting.None writes the fragment on one line with no indentation whitespace.
        xWriter.Formatting = Formatting.None
        xSer.Serialize(xWriter, ine, xName)
        Return sWriter.ToString
    End Function

    ''' <summary>
    ''' Same pattern as ineXML, applied to the payments complement with the pago10 prefix.
    ''' </summary>
    Public Function pagosXML() As String
        Dim xSer As XmlSerializer
        Dim sWriter As StringWriter
        Dim xWriter As XmlTextWriter
        Dim xName As XmlSerializerNamespaces
        If pagos Is Nothing Then Return ""
        xSer = New XmlSerializer(GetType(Pagos))
        sWriter = New StringWriter()
        xWriter = New XmlTextWriter(sWriter)
        xName = New XmlSerializerNamespaces()
        xName.Add("pago10", "http://www.sat.gob.mx/Pagos")
        xWriter.Formatting = Formatting.None
        xSer.Serialize(xWriter, pagos, xName)
        Return sWriter.ToString
    End Function

    ''' <summary>
    ''' Serializes nomina, including every entry that incapacidades and OtrosPagos appended and the
    ''' accumulated TotalOtrosPagos.
    ''' </summary>
    Public Function nominaXML() As String
        Dim xSer As XmlSerializer
        Dim sWriter As StringWriter
        Dim xWriter As XmlTextWriter
        Dim xName As XmlSerializerNamespaces
        If nomina Is Nothing Then Return ""
        xSer = New XmlSerializer(GetType(Nomina))
        sWriter = New StringWriter()
        xWriter = New XmlTextWriter(sWriter)
        xName = New XmlSerializerNamespaces()
        xName.Add("nomina12", "http://www.sat.gob.mx/nomina12")
        xWriter.Formatting = Formatting.None
        xSer.Serialize(xWriter, nomina, xName)
        Return sWriter.ToString
    End Function

    ''' <summary>
    ''' Same pattern for the local-taxes complement held in impLocal, with the implocal prefix.
    ''' </summary>
    Public Function impuestoLocalXML() As String
        Dim xSer As XmlSerializer
        Dim sWriter As StringWriter
        Dim xWriter As XmlTextWriter
        Dim xName As XmlSerializerNamespaces
        If impLocal Is Nothing Then Return ""
        xSer = New XmlSerializer(GetType(ImpuestosLocales))
        sWriter = New StringWriter()
        xWriter = New XmlTextWriter(sWriter)
        xName = New XmlSerializerNamespaces()
        xName.Add("implocal", "http://www.sat.gob.mx/implocal")
        xWriter.Formatting = Formatting.None
        xSer.Serialize(xWriter, impLocal, xName)
        Return sWriter.ToString

    End Function

    ''' <summary>
    ''' The Detallistas field is serialized as the detallista type. A value of another runtime type
    ''' would make Serialize throw.
    ''' </summary>
    Public Function DetallistasXML() As String
        Dim xSer As XmlSerializer
        Dim sWriter As StringWriter
        Dim xWriter As XmlTextWriter
        Dim xName As XmlSerializerNamespaces
        If Detallistas Is Nothing Then Return ""
        xSer = New XmlSerializer(GetType(detallista))
        sWriter = New StringWriter()
        xWriter = New XmlTextWriter(sWriter)
        xName = New XmlSerializerNamespaces()
        xName.Add("detallista", "http://www.sat.gob.mx/detallista")
        xWriter.Formatting = Formatting.None
        xSer.Serialize(xWriter, Detallistas, xName)
        Return sWriter.ToString
    End Function

    ''' <summary>
    ''' Same pattern for the donataria field, serialized as Donatarias under the donat prefix.
    ''' </summary>
    Public Function donatariaXML() As String
        Dim xSer As XmlSerializer
        Dim sWriter As StringWriter
        Dim xWriter As XmlTextWriter
        Dim xName As XmlSerializerNamespaces
        If donataria Is Nothing Then Return ""
        xSer = New XmlSerializer(GetType(Donatarias))
        sWriter = New StringWriter()
        xWriter = New XmlTextWriter(sWriter)
        xName = New XmlSerializerNamespaces()
        xName.Add("donat", "http://www.sat.gob.mx/donat")
        xWriter.Formatting = Formatting.None
        xSer.Serialize(xWriter, donataria, xName)
        Return sWriter.ToString
    End Function

    ''' <summary>
    ''' Serializes ComercioExt as ComercioExterior under the cce11 prefix.
    ''' </summary>
    Public Function ComercioExtXML() As String
        Dim xSer As XmlSerializer
        Dim sWriter As StringWriter
        Dim xWriter As XmlTextWriter
        Dim xName As XmlSerializerNamespaces
        If ComercioExt Is Nothing Then Return ""
        xSer = New XmlSerializer(GetType(ComercioExterior))
        sWriter = New StringWriter()
        xWriter = New XmlTextWriter(sWriter)
        xName = New XmlSerializerNamespaces()
        xName.Add("cce11", "http://www.sat.gob.mx/ComercioExterior11")
        xWriter.Formatting = Formatting.None
        xSer.Serialize(xWriter, ComercioExt, xName)
        Return sWriter.ToString
    End Function

    ''' <summary>
    ''' Serializes the notary complement after CreaNotario and the Datos... methods have filled it
    ''' in.
    ''' </summary>
    Public Function NotariosPublicosXML() As String
        Dim xSer As XmlSerializer
        Dim sWriter As StringWriter
        Dim xWriter As XmlTextWriter
        Dim xName As XmlSerializerNamespaces
        If notariospublicos Is Nothing Then Return ""
        xSer = New XmlSerializer(GetType(NotariosPublicos))
        sWriter = New StringWriter()
        xWriter = New XmlTextWriter(sWriter)
        xName = New XmlSerializerNamespaces()
        xName.Add("notariospublicos", "http://www.sat.gob.mx/notariospublicos")
        xWriter.Formatting = Formatting.None
        xSer.Serialize(xWriter, notariospublicos, xName)
        Return sWriter.ToString
    End Function

    ''' <summary>
    ''' Writes both totals exactly as given and computes nothing. Keeping them consistent with the
    ''' concepts is up to the caller.
    ''' </summary>
    Public Sub colocaTotal(ByVal nSubtotal As Decimal, ByVal nTotal As Decimal)
        Comprobante.SubTotal = nSubtotal
        Comprobante.Total = nTotal
    End Sub

    ''' <summary>
    ''' Returns a new random GUID in the default "D" format: 32 hex digits in five hyphen-separated
    ''' groups, 36 characters in all.
    ''' </summary>
    Public Function generaGUID() As String
        Return Guid.NewGuid().ToString()
    End Function

    ''' <summary>
    ''' Creates a new service proxy on every call and returns the service's answer unchanged. No
    ''' return type is declared, so the result is typed Object.
    ''' </summary>
    Public Function insertaPOSString(ByVal container As String, ByVal file As String, ByVal Data As String)
        Dim serv As New net.solberix.poscloud.pos
        Return serv.insertarPOSString(container, file, Data)
    End Function

    ''' <summary>
    ''' Reads back what insertaPOSString stored under the same container and file. The result is
    ''' typed Object.
    ''' </summary>
    Public Function obtienePOSString(ByVal container As String, ByVal file As String)
        Dim serv As New net.solberix.poscloud.pos
        Return serv.obtienePOSString(container, file)
    End Function

    ''' <summary>
    ''' Same as insertaPOSString but calls the service's general string store. The result is typed
    ''' Object.
    ''' </summary>
    Public Function insertaString(ByVal container As String, ByVal file As String, ByVal Data As String)
        Dim serv As New net.solberix.poscloud.pos
        Return serv.insertarString(container, file, Data)
    End Function

    ''' <summary>
    ''' Reads from the same general store that insertaString writes to.
    ''' </summary>
    Public Function obtieneString(ByVal container As String, ByVal file As String)
        Dim serv As New net.solberix.poscloud.pos
        Return serv.obtieneString(container, file)
    End Function

    ''' <summary>
    ''' Passes the credentials to the service and returns its reply as Object, without interpreting
    ''' it.
    ''' </summary>
    Public Function validaUsuario(ByVal rfc As String, ByVal Usuario As String, ByVal Password As String)
        Dim serv As New net.solberix.poscloud.pos
        Return serv.consultaUsuario(rfc, Usuario, Password)
    End Function

    ''' <summary>
    ''' Stores a message from emisor to receptor under the given RFC and returns the service's reply
    ''' text.
    ''' </summary>
    Public Function insertaMensajes(ByVal rfc As String, ByVal emisor As String, ByVal receptor As String, ByVal xmlMensaje As String) As String
        Dim serv As New net.solberix.poscloud.pos
        Return serv.insertaMensajes(rfc, emisor, receptor, xmlMensaje)
    End Function

    ''' <summary>
    ''' Returns whatever text the service produces for messages addressed to receptor.
    ''' </summary>
    Public Function obtieneMensajes(ByVal rfc As String, ByVal receptor As String) As String
        Dim serv As New net.solberix.poscloud.pos
        Return serv.obtieneMensajes(rfc, receptor)
    End Function

    ''' <summary>
    ''' Fetches one message by the identifier the service uses for it.
    ''' </summary>
    Public Function obtieneMensaje(ByVal rfc As String, ByVal guidMensaje As String) As String
        Dim serv As New net.solberix.poscloud.pos
        Return serv.obtieneMensaje(rfc, guidMensaje)
    End Function

    ''' <summary>
    ''' Reports to the service that the identified message was acknowledged.
    ''' </summary>
    Public Function entendidoMensaje(ByVal rfc As String, ByVal guidMensaje As String) As String
        Dim serv As New net.solberix.poscloud.pos
        Return serv.entendidoMensaje(rfc, guidMensaje)
    End Function

    ''' <summary>
    ''' Registers a device with the service. Every argument, including SQlString, is passed through
    ''' unchanged.
    ''' </summary>
    Public Function insertaDispositivo(ByVal rfc As String, ByVal Concentrador As String, ByVal Nombre As String, ByVal Tipo As String, ByVal almacen As String, ByVal Descuento As String, ByVal SQlString As String) As String
        Dim serv As New net.solberix.poscloud.pos
        Return serv.insertaDispositivos(rfc, Concentrador, Nombre, Tipo, almacen, Descuento, SQlString)
    End Function

    ''' <summary>
    ''' Passes filtro and limit to the service without validating them.
    ''' </summary>
    Public Function obtieneVentas(ByVal rfc As String, ByVal filtro As String, ByVal limit As Integer) As String
        Dim serv As New net.solberix.poscloud.pos
        Return serv.obtieneVentas(rfc, filtro, limit)
    End Function

    ''' <summary>
    ''' Looks up one device by its identifier.
    ''' </summary>
    Public Function obtenerDispositivo(ByVal rfc As String, ByVal guidDispositivo As String) As String
        Dim serv As New net.solberix.poscloud.pos
        Return serv.obtenerDispositivo(rfc, guidDispositivo)
    End Function

    ''' <summary>
    ''' Creates the notary complement and its notary node on first use. Later calls reuse both and
    ''' overwrite CURP, state and notary number. Because an empty Adscripcion is skipped, a value
    ''' set earlier stays in place.
    ''' </summary>
    Public Sub CreaNotario(ByVal CURP As String, ByVal Notaria As Integer, ByVal Entidad As String,
                           Optional ByVal Adscripcion As String = "")
        If notariospublicos Is Nothing Then notariospublicos = New NotariosPublicos
        If notariospublicos.DatosNotario Is Nothing Then notariospublicos.DatosNotario = New NotariosPublicosDatosNotario
        notariospublicos.DatosNotario.CURP = CURP
        notariospublicos.DatosNotario.EntidadFederativa = Entidad
        notariospublicos.DatosNotario.NumNotaria = Notaria
        If Not String.IsNullOrEmpty(Adscripcion) Then notariospublicos.DatosNotario.Adscripcion = Adscripcion
    End Sub

    ''' <summary>
    ''' Appends one property description to notariospublicos.DescInmuebles. notariospublicos must
    ''' already exist, which CreaNotario ensures.
    ''' </summary>
    Public Sub DatosInmueble(ByVal tipo As String, ByVal calle As String, ByVal cp As String, ByVal estado As String,
                             ByVal municipio As String, ByVal pais As String,
                             Optional ByVal noexterior As String = "",
                             Optional ByVal nointerior As String = "", Optional ByVal colonia As String = "",
                             Optional ByVal localidad As String = "",
                             Optional ByVal referencia As String = "")
        Dim Cantidad As Integer

        If IsNothing(notariospublicos.DescInmuebles) Then
            Cantidad = 0
        Else
            Cantidad = notariospublicos.DescInmuebles.Count()
        End If

        ' Grows the array by one and keeps earlier properties, the same way incapacidades does.
        ReDim Preserve notariospublicos.DescInmuebles(Cantidad)
        notariospublicos.DescInmuebles(Cantidad) = New NotariosPublicosDescInmueble
        notariospublicos.DescInmuebles(Cantidad).TipoInmueble = tipo
        notariospublicos.DescInmuebles(Cantidad).Calle = calle
        ' Empty optional fields are left as Nothing, and XmlSerializer omits null string
        ' attributes, so they don't appear as empty attributes.
        If Not String.IsNullOrEmpty(noexterior) Then notariospublicos.DescInmuebles(Cantidad).NoExterior = noexterior
        If Not String.IsNullOrEmpty(nointerior) Then notariospublicos.DescInmuebles(Cantidad).NoInterior = nointerior
        If Not String.IsNullOrEmpty(colonia) Then notariospublicos.DescInmuebles(Cantidad).Colonia = colonia
        notariospublicos.DescInmuebles(Cantidad).CodigoPostal = cp
        notariospublicos.DescInmuebles(Cantidad).Estado = estado
        If Not String.IsNullOrEmpty(localidad) Then notariospublicos.DescInmuebles(Cantidad).Localidad = localidad
        notariospublicos.DescInmuebles(Cantidad).Municipio = municipio
        If Not String.IsNullOrEmpty(referencia) Then notariospublicos.DescInmuebles(Cantidad).Referencia = referencia
        notariospublicos.DescInmuebles(Cantidad).Pais = pais
    End Sub

    ''' <summary>
    ''' Holds a single operation node. Each call overwrites all five values, so only the last call
    ''' counts.
    ''' </summary>
    Public Sub DatosOperacion(ByVal NumInstrumental As String, ByVal FechaNotarial As Date,
                              ByVal MontoOperacion As Decimal, ByVal SubTotal As Decimal, ByVal IVA As Decimal)
        If notariospublicos.DatosOperacion Is Nothing Then notariospublicos.DatosOperacion = New NotariosPublicosDatosOperacion
        notariospublicos.DatosOperacion.NumInstrumentoNotarial = NumInstrumental
        notariospublicos.DatosOperacion.FechaInstNotarial = FechaNotarial
        notariospublicos.DatosOperacion.MontoOperacion = MontoOperacion
        notariospublicos.DatosOperacion.Subtotal = SubTotal
        notariospublicos.DatosOperacion.IVA = IVA
    End Sub

    ''' <summary>
    ''' Sets the seller data. With copropiedad True, each call adds one co-owner, with a percentage,
    ''' to a list kept in the class field Enajenantes. With False, a single seller replaces Item and
    ''' porcentaje is not used.
    ''' </summary>
    Public Sub DatosEnajenante(ByVal copropiedad As Boolean, ByVal nombre As String, ByVal rfc As String,
                               Optional ByVal apaterno As String = "", Optional ByVal amaterno As String = "", Optional ByVal curp As String = "", Optional ByVal porcentaje As Decimal = 0)
        Dim Cantidad As Integer

        ' Enajenantes lives on the class and not in this method, which is what lets co-owners pile
        ' up across calls. It is never cleared, so a later True call continues the same list.
        If Enajenantes Is Nothing Then
            Enajenantes = New NotariosPublicosDatosEnajenanteDatosEnajenantesCopSC
        End If
        If notariospublicos.DatosEnajenante Is Nothing Then notariospublicos.DatosEnajenante = New NotariosPublicosDatosEnajenante
        If copropiedad Then
            notariospublicos.DatosEnajenante.CoproSocConyugalE = NotariosPublicosDatosEnajenanteCoproSocConyugalE.Si
            Dim DatosEnajenantesCopSCDatosEnajenanteCopSC As New NotariosPublicosDatosEnajenanteDatosEnajenantesCopSCDatosEnajenanteCopSC

            DatosEnajenantesCopSCDatosEnajenanteCopSC.Nombre = nombre
            If Not String.IsNullOrEmpty(apaterno) Then DatosEnajenantesCopSCDatosEnajenanteCopSC.ApellidoPaterno = apaterno
            If Not String.IsNullOrEmpty(amaterno) Then DatosEnajenantesCopSCDatosEnajenanteCopSC.ApellidoMaterno = amaterno
            DatosEnajenantesCopSCDatosEnajenanteCopSC.RFC = rfc
            If Not String.IsNullOrEmpty(curp) Then DatosEnajenantesCopSCDatosEnajenanteCopSC.CURP = curp
            DatosEnajenantesCopSCDatosEnajenanteCopSC.Porcentaje = porcentaje

            ' Counts the existing co-owners so that ReDim Preserve can add one slot at the end.
            ' For example, 1 co-owner gives Cantidad 1, indexes 0..1, and a new entry at index 1.
            If IsNothing(Enajenantes.DatosEnajenanteCopSC) Then
                Cantidad = 0
            Else
                Cantidad = Enajenantes.DatosEnajenanteCopSC.Count()
            End If

            ReDim Preserve Enajenantes.DatosEnajenanteCopSC(Cantidad)
            Enajenantes.DatosEnajenanteCopSC(Cantidad) = DatosEnajenantesCopSCDatosEnajenanteCopSC
            ' Item points at the same list object on every call, so it always shows every co-owner
            ' added so far.
            notariospublicos.DatosEnajenante.Item = Enajenantes
        Else
            ' Marks the seller as a single person. Item is then set to one seller object,
            ' replacing any list that was there.
            notariospublicos.DatosEnajenante.CoproSocConyugalE = NotariosPublicosDatosEnajenanteCoproSocConyugalE.No
            notariospublicos.DatosEnajenante.Item = New NotariosPublicosDatosEnajenanteDatosUnEnajenante
            Dim unEnajenante As New NotariosPublicosDatosEnajenanteDatosUnEnajenante

            unEnajenante.Nombre = nombre
            If Not String.IsNullOrEmpty(apaterno) Then unEnajenante.ApellidoPaterno = apaterno
            If Not String.IsNullOrEmpty(amaterno) Then unEnajenante.ApellidoMaterno = amaterno
            unEnajenante.RFC = rfc
            If Not String.IsNullOrEmpty(curp) Then unEnajenante.CURP = curp

            notariospublicos.DatosEnajenante.Item = unEnajenante
        End If
    End Sub

    ''' <summary>
    ''' Mirror of DatosEnajenante for buyers. The co-owner list lives in the class field Adquiriente
    ''' and grows by one entry per call while copropiedad is True.
    ''' </summary>
    Public Sub DatosAdquiriente(ByVal copropiedad As Boolean, ByVal nombre As String, ByVal rfc As String,
                                Optional ByVal apaterno As String = "", Optional ByVal amaterno As String = "",
                                Optional ByVal curp As String = "", Optional ByVal porcentaje As Decimal = 0)
        Dim Cantidad As Integer
        If Adquiriente Is Nothing Then
            Adquiriente = New NotariosPublicosDatosAdquirienteDatosAdquirientesCopSC
        End If
        If notariospublicos.DatosAdquiriente Is Nothing Then notariospublicos.DatosAdquiriente = New NotariosPublicosDatosAdquiriente
        If copropiedad Then
            notariospublicos.DatosAdquiriente.CoproSocConyugalE = NotariosPublicosDatosAdquirienteCoproSocConyugalE.Si
            Dim DatosAdquirientesCopSCDatosAdquirienteCopSC As New NotariosPublicosDatosAdquirienteDatosAdquirientesCopSCDatosAdquirienteCopSC

            DatosAdquirientesCopSCDatosAdquirienteCopSC.Nombre = nombre
            If Not String.IsNullOrEmpty(apaterno) Then DatosAdquirientesCopSCDatosAdquirienteCopSC.ApellidoPaterno = apaterno
            If Not String.IsNullOrEmpty(amaterno) Then DatosAdquirientesCopSCDatosAdquirienteCopSC.ApellidoMaterno = amaterno
            DatosAdquirientesCopSCDatosAdquirienteCopSC.RFC = rfc
            If Not String.IsNullOrEmpty(curp) Then DatosAdquirientesCopSCDatosAdquirienteCopSC.CURP = curp
            DatosAdquirientesCopSCDatosAdquirienteCopSC.Porcentaje = porcentaje

            If IsNothing(Adquiriente.DatosAdquirienteCopSC) Then
                Cantidad = 0
            Else
                ' Length gives the same count that Count() gives in the seller version.
                Cantidad = Adquiriente.DatosAdquirienteCopSC.Length
            End If

            ReDim Preserve Adquiriente.DatosAdquirienteCopSC(Cantidad)
            Adquiriente.DatosAdquirienteCopSC(Cantidad) = DatosAdquirientesCopSCDatosAdquirienteCopSC
            ' Item is given the shared list object, so every buyer added earlier stays visible.
            notariospublicos.DatosAdquiriente.Item = Adquiriente
        Else
            ' Records a single buyer. The object assigned to Item is replaced on the next lines by
            ' the populated one.
            notariospublicos.DatosAdquiriente.CoproSocConyugalE = NotariosPublicosDatosAdquirienteCoproSocConyugalE.No
            notariospublicos.DatosAdquiriente.Item = New NotariosPublicosDatosAdquirienteDatosUnAdquiriente
            Dim unAdquiriente As New NotariosPublicosDatosAdquirienteDatosUnAdquiriente

            unAdquiriente.Nombre = nombre
            If Not String.IsNullOrEmpty(apaterno) Then unAdquiriente.ApellidoPaterno = apaterno
            If Not String.IsNullOrEmpty(amaterno) Then unAdquiriente.ApellidoMaterno = amaterno
            unAdquiriente.RFC = rfc
            If Not String.IsNullOrEmpty(curp) Then unAdquiriente.CURP = curp

            notariospublicos.DatosAdquiriente.Item = unAdquiriente
        End If
    End Sub

    ''' <summary>
    ''' Lists the invoiced sales of one branch between two dates. On success it returns an
    ''' operaciones XML document with one ventas entry per row carrying only the sale number. On
    ''' failure it returns the service's error text.
    ''' </summary>
    Public Function BuscaVentas(ByVal RFC As String, ByVal Sucursal As String, ByVal FInicial As Date,
                                ByVal FFinal As Date) As String
        Dim sqlite As New SQLiteWeb.SQLiteWeb
        Dim server As New net.solberix.poscloud1.serverService
        Dim sqlresult As SQLiteWeb.SQLiteResult
        Dim Venta As New operaciones
        Dim Bitacora As System.Xml.Serialization.XmlSerializer = New XmlSerializer(GetType(operaciones))
        Dim Writer As StringWriter = New StringWriter()
        ' Dates become 8-digit strings, so 5 March 2018 becomes '20180305'. Because the comparison
        ' is textual and inclusive, it is correct only if f_emision holds the same yyyyMMdd form.
        Dim FIni = FInicial.ToString("yyyyMMdd")
        Dim FFin = FFinal.ToString("yyyyMMdd")
        Dim Vta As Integer = 0
        ' The service URL is looked up for each RFC before the query runs.
        sqlite.Url = server.servidor(RFC)
        ' Single quotes in Sucursal are doubled, so O'Hara is sent as 'O''Hara' and stays inside
        ' the SQL literal.
        sqlresult = sqlite.SelectSQL(RFC, "usuario_sqlite", "<SQLITE_PASSWORD>",
                                     "SELECT sucursal, venta, uuid, cierre, facturado FROM ventas WHERE facturado = 1 AND sucursal = '" +
                                     Replace(Sucursal, "'", "''") + "' AND f_emision >= '" + FIni + "' AND f_emision <= '" + FFin +
                                     "' ORDER BY sucursal, venta")
        If sqlresult.IsOk = True Then
            Venta = New operaciones
            ' Grows the ventas array by one element per row. With no rows, ventas stays Nothing
            ' and the XML has no ventas entries.
            For Each _row In sqlresult.Table.Rows
                If Venta.ventas Is Nothing Then
                    Vta = 0
                Else
                    Vta = Venta.ventas.Length
                End If
                ReDim Preserve Venta.ventas(Vta)
                Venta.ventas(Vta) = New operacionesVentas
                Venta.ventas(Vta).ventanumero = _row("venta")
            Next
            ' The StringWriter keeps its text after Close, so ToString still returns the
            ' serialized document.
            Bitacora.Serialize(Writer, Venta)
            Writer.Close()
            Return Writer.ToString
        Else
            Return sqlresult.LastError
        End If
    End Function

    ''' <summary>
    ''' Marks as invoiced each uninvoiced sale of the branch in the date range by setting cierre and
    ''' facturado to 1 and storing UUID. Each sale is updated with its own statement.
    ''' </summary>
    Public Function MarcaVentas(ByVal RFC As String, ByVal Sucursal As String, ByVal FInicial As Date,
                                ByVal FFinal As Date, ByVal UUID As String) As String
        Dim sqlite As New SQLiteWeb.SQLiteWeb
        Dim server As New net.solberix.poscloud1.serverService
        Dim sqlresult As SQLiteWeb.SQLiteResult
        ' Uses the same textual yyyyMMdd date bounds as BuscaVentas.
        Dim FIni = FInicial.ToString("yyyyMMdd")
        Dim FFin = FFinal.ToString("yyyyMMdd")
        Dim error_ As String = ""
        sqlite.Url = server.servidor(RFC)
        sqlresult = sqlite.SelectSQL(RFC, "usuario_sqlite", "<SQLITE_PASSWORD>",
                                     "SELECT sucursal, venta FROM ventas WHERE facturado = 0 AND sucursal = '" +
                                     Replace(Sucursal, "'", "''") + "' AND f_emision >= '" + FIni + "' AND f_emision <= '" + FFin +
                                     "' ORDER BY sucursal, venta")
        ' A failed select stores its error text as the value to return.
        If sqlresult.IsOk = False Then
            error_ = sqlresult.LastError
        End If
        ' One builder is reused for every row. Each statement's text is read from SQL.SQL after
        ' CreateQuery.
        Dim SQL As New SQLiteBuilder
        For Each _row In sqlresult.Table.Rows
            SQL.CreateUpdate("ventas", "venta = '" & _row("venta") & "'")
            SQL.AddField("cierre", 1)
            SQL.AddField("facturado", 1)
            SQL.AddField("UUID", UUID)
            SQL.CreateQuery()
            sqlresult = sqlite.ExecSQL(RFC, "usuario_sqlite", "<SQLITE_PASSWORD>", SQL.SQL)
            ' An error overwrites error_, and a success only changes it from empty to "Ok.". With
            ' three rows where the second update fails, the result is the second row's error text.
            ' With no rows and a successful select, the result is an empty string.
            If sqlresult.IsOk = False Then
                error_ = sqlresult.LastError
            ElseIf error_ = "" Then
                error_ = "Ok."
            End If
        Next
        Return error_
    End Function

    ''' <summary>
    ''' Returns the service's answer for the postal code unchanged.
    ''' </summary>
    Public Function ColoniasDeCodigoPOSTAL(ByVal codigopostal As String) As String
        Dim serv As New net.solberix.poscloud.pos
        Return serv.ColoniasDeCodigoPOSTAL(codigopostal)
    End Function

    ''' <summary>
    ''' Asks the service for coordinates using the postal code and a neighbourhood name.
    ''' </summary>
    Public Function latitudLongitud(ByVal codigopostal As String, ByVal SubLocality As String) As String
        Dim serv As New net.solberix.poscloud.pos
        Return serv.latitudLongitud(codigopostal, SubLocality)
    End Function
    ''' <summary>
    ''' Envia un mensaje por la red
    ''' </summary>
    ''' <param name="server">IP del servidor</param>
    ''' <param name="_port">Puerto del servidor</param>
    ''' <param name="message">Mensaje (texto)</param>
    Public Function tcpIpSendData(server As String, _port As Integer, message As String) As String
        ' Opens a connection, writes the message once and closes it, with no reply read.
        ' Encoding.ASCII turns any non-ASCII character into '?', so "año" is sent as "a?o".
        Dim client As TcpClient = Nothing
        Dim stream As NetworkStream = Nothing
        Try
            Dim port As Integer = _port
            client = New TcpClient(server, port)

            stream = client.GetStream()

            If stream.CanWrite Then
                Dim data As [Byte]() = System.Text.Encoding.ASCII.GetBytes(message)
                ' Send the message 
                client.SendBufferSize = data.Length
                stream.Write(data, 0, data.Length)
                stream.ReadTimeout = 1
            End If
            ' "Ok." is returned whenever no exception occurs, including the case where the stream
            ' could not be written.
            tcpIpSendData = "Ok."
        Catch e As ArgumentNullException
            Console.WriteLine("ArgumentNullException: {0}", e)
            tcpIpSendData = e.Message
        Catch e As SocketException
            Console.WriteLine("SocketException: {0}", e)
            tcpIpSendData = e.Message
        Catch e As IOException
            Console.WriteLine("IOException: {0}", e)
            tcpIpSendData = e.Message
        Finally
            ' Runs on every path, so the stream and the connection are closed even after an error.
            If stream IsNot Nothing Then stream.Close()
            If client IsNot Nothing Then client.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes one line of text to a serial port and returns "Ok." or the error message. Every
    ''' setting other than port name and baud uses OpenSerialPort's defaults.
    ''' </summary>
    Public Function sendRS232Data(ComPort As String, baud As Integer, Message As String) As String
        Dim port As String = ComPort
        Dim _baud As Integer = baud
        Dim msg As String = Message
        ' Errors raised while opening the port happen outside the Try and reach the caller. Using
        ' disposes the port even if writing fails.
        Using port_ As IO.Ports.SerialPort = My.Computer.Ports.OpenSerialPort(port, _baud)
            Try
                ' WriteLine appends the port's NewLine, which by default is a line feed.
                port_.WriteLine(msg)
                port_.Close()
                sendRS232Data = "Ok."
            Catch ex As Exception
                sendRS232Data = ex.Message
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Asks the service for the document identifier that matches the given RFC, series and folio,
    ''' and returns its answer as text.
    ''' </summary>
    Public Function uuidSerieFolio(rfc As String, Serie As String, Folio As String) As String
        Dim pos As New net.solberix.poscloud.pos
        Return pos.uuidSerieFolio(rfc, Serie, Folio)
    End Function

End Class
