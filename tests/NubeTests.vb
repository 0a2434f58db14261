Imports System.IO
Imports Xunit

''' <summary>
''' The pass-through calls to the POS cloud, the online-invoicing service and the cloud SQL, through 006's COM classes
''' CFDISAT33V20 and SolbeTra as the host calls them, against the web-service stand-in on http://localhost:8090/.
''' Every test uses keys of its own.
''' </summary>
Public Class NubeTests

    ''' <summary>
    ''' A fresh value for each test instance. It serves as the key, the user name and part of the
    ''' RFCs, so tests never share data on the service.
    ''' </summary>
    Private ReadOnly id As String = Guid.NewGuid().ToString("N")
    Private ReadOnly fe As New SolbeTra.CFDISAT33V20()
    Private ReadOnly g As New SolbeTra.SolbeTra()

    Public Sub New()
        ' Runs before every Fact, so each test starts with a new document.
        fe.nuevoDocumento()
    End Sub

    <Fact>
    Public Sub LasCadenasSeGuardanYSeLeen()
        ' POS strings and plain strings are stored by separate calls under the same key and name.
        ' "b.txt" is never stored, so reading it fails.
        Assert.Equal("Ok.", fe.insertaPOSString("c" & id, "a.txt", "<venta total=""5""/>"))
        Assert.Equal("<venta total=""5""/>", fe.obtienePOSString("c" & id, "a.txt"))
        Assert.Equal("Ok.", fe.insertaString("c" & id, "a.txt", "otra"))
        Assert.Equal("otra", fe.obtieneString("c" & id, "a.txt"))
        Assert.StartsWith("Error:", fe.obtieneString("c" & id, "b.txt"))
    End Sub

    <Fact>
    Public Sub UnDocumentoSinCertificadoConsultaLasCancelacionesPendientes()
        ' nuevoDocumento builds CFDI33 with New(): the service address is the setting's, not Nothing.
        Assert.Equal("<UUIDS />", fe.ConsAutPendientes(id))
    End Sub

    <Fact>
    Public Sub LosMensajesSeEntreganHastaQueSeEntienden()
        ' The answer is "Ok." followed by the new message's guid. Substring(3) strips the "Ok."
        ' prefix, so "Ok.abc" becomes "abc".
        Dim r = fe.insertaMensajes(id, "OFICINA", "CAJA1", "<m>hola</m>")
        Assert.StartsWith("Ok.", r)
        Dim guidMensaje = XElement.Parse(fe.obtieneMensajes(id, "CAJA1")).Element("mensaje").Attribute("guidMensaje").Value
        Assert.Equal(r.Substring(3), guidMensaje)
        Assert.Equal("<m>hola</m>", fe.obtieneMensaje(id, guidMensaje))
        Assert.Equal("Ok.", fe.entendidoMensaje(id, guidMensaje))
        ' Once a message is marked as understood, it no longer appears in CAJA1's list.
        Assert.Null(XElement.Parse(fe.obtieneMensajes(id, "CAJA1")).Element("mensaje"))
    End Sub

    <Fact>
    Public Sub LosDispositivosSeRegistranYSeLeen()
        Dim guid1 = fe.insertaDispositivo(id, "CONC1", "CAJA 1", "POS", "3", "10", "SELECT 1")
        ' The fields come back joined by ":" in insert order.
        Assert.Equal("CONC1:CAJA 1:POS:3:10:SELECT 1", fe.obtenerDispositivo(id, guid1))
        Dim guid2 = g.insertaDispositivo(id, "CONC1", "CAJA 2", "POS", "4", "0", "")
        ' Split(":")(3) is the fourth field, "4". It lines up only because no field contains a
        ' colon.
        Assert.Equal("4", g.obtenerDispostivo(id, guid2).Split(":"c)(3))
    End Sub

    <Fact>
    Public Sub LosCodigosPostalesDanColoniasYCoordenadas()
        Dim colonias = XElement.Parse(fe.ColoniasDeCodigoPOSTAL("44100"))
        Assert.Equal({"Centro", "Zona Centro"}, colonias.Elements("colonia").Select(Function(c) c.Value).ToArray())
        Assert.Equal("Jalisco", colonias.Element("colonia").Attribute("estado").Value)
        ' "zona centro" in lower case still finds the colonia listed as "Zona Centro".
        Assert.Equal("20.6740,-103.3440", g.latitudLongitud("44100", "zona centro"))
        Assert.Equal("19.4270,-99.1590", fe.latitudLongitud("06600", ""))
        ' An unknown code gives an element with no children.
        Assert.Empty(XElement.Parse(g.ColoniasDeCodigoPOSTAL("99999")).Elements())
    End Sub

    <Fact>
    Public Sub UnUsuarioNuevoSeValidaYElLoginSeDetieneEnLaLicencia()
        Dim usuario = id & "@correo.mx"
        Assert.Equal("Ok.", g.nuevoUsurioGlobo("YOUR_GLOBO_KEY", "aaa010101aaa", usuario, usuario, "CAJERO", "clave", "", id, "2024-03-05", "POS"))
        Assert.StartsWith("Error", g.nuevoUsurioGlobo("YOUR_GLOBO_KEY", "AAA010101AAA", usuario, usuario, "CAJERO", "otra", "", id, "2024-03-05", "POS"))
        Assert.Equal("Ok.AAA010101AAA", g.validaUsuarioCydaRo(usuario, "clave"))
        Assert.StartsWith("Error", g.validaUsuarioCydaRo(usuario, "otra"))
        Assert.Equal("Ok.AAA010101AAA", fe.validaUsuario("AAA010101AAA", usuario, "clave"))
        ' validaUsuario checks that the RFC matches the user's, so another RFC is refused.
        Assert.StartsWith("Error", fe.validaUsuario("BBB010101BB1", usuario, "clave"))

        ' Login path 2: the user is not in the storage's own table, the pos cloud accepts it, the licence check stops it.
        g.StartGalviRen(usuario, "clave")
        Assert.Equal("No se encontro licencia", g.errorMensaje())
        Assert.False(g.authorizedAccess())
        ' Without a licence, a query returns Nothing and a statement returns the refusal text.
        Assert.Null(g.SQLSelectAsDataTable("SELECT 1"))
        Assert.Equal("No tiene permitido el acceso", g.SQLExec("DELETE FROM ventas"))
        Assert.Equal("No se iniciado su cuenta en la nube use el Metodo StartGalviRen", g.enviaCorreo("EMPRESA", "a@b.mx", "A", "Hola", "x", False, "", ""))
        Assert.StartsWith("Error", New SolbeTra.GalviRenToolsV20().registroEnLinea("", "S1", "C1", usuario))
    End Sub

    <Fact>
    Public Sub LaFacturaEnLineaTomaElSiguienteFolio()
        Dim usuario = id & "@correo.mx"
        g.nuevoUsurioGlobo("YOUR_GLOBO_KEY", "CCC010101CC" & id.Substring(0, 1), usuario, usuario, "CAJERO", "clave", "", id, "2024-03-05", "POS")
        Dim rfc = "CCC010101CC" & id.Substring(0, 1).ToUpper()
        ' Fixes every argument of crearFacturaEnLinea except the guid.
        Dim pide = Function(guid As String) fe.crearFacturaEnLinea(usuario, "clave", guid, "<venta/>", rfc, "I", "XAXX010101000", "Contado", "01", "PUE",
                                                                    "PUBLICO", "", "06600", "", "", "", "", "", "", "MEX", "", "")
        ' The answer is "Ok.|" followed by the folio. The next new guid gets that folio plus one,
        ' and repeating a guid is refused.
        Dim primero = CInt(pide(id & "1").Split("|"c)(1))
        Assert.Equal("Ok.|" & (primero + 1), pide(id & "2"))
        Assert.StartsWith("Error", pide(id & "2"))
        ' Random.Next excludes its upper bound, so the folio runs from 1 to 99998. With series B,
        ' the answer is "Ok.B|" followed by the folio.
        Dim folio = New Random().Next(1, 99999)
        Assert.Equal("Ok.B|" & folio, fe.crearFacturaEnLineaConSerieFolio(usuario, "clave", "B", folio.ToString(), id & "3", "<venta/>", rfc, "I",
                     "XAXX010101000", "Contado", "01", "PUE", "PUBLICO", "", "06600", "", "", "", "", "", "", "MEX", "", ""))
        ' A wrong password is refused.
        Assert.StartsWith("Error", fe.crearFacturaEnLinea(usuario, "otra", id & "4", "<venta/>", rfc, "I", "XAXX010101000", "Contado", "01", "PUE",
                                                           "PUBLICO", "", "06600", "", "", "", "", "", "", "MEX", "", ""))
    End Sub

    <Fact>
    Public Sub LasVentasDeUnaSucursalSeMarcanYSeBuscan()
        ' "V" plus the first 11 hex digits, upper-cased: a 12-character RFC.
        Dim rfc = "V" & id.Substring(0, 11).ToUpper()
        Dim sql As New CFDI33.SQLiteWeb.SQLiteWeb
        ' servidor returns the address of the server that holds this RFC's data.
        sql.Url = New CFDI33.net.solberix.poscloud1.serverService().servidor(rfc)
        For Each v In {"1|20240301", "2|20240302", "3|20240410"}
            ' Each pair is split into sale number and date, which fill {0} and {1}: "1|20240301"
            ' gives venta '1' and f_emision '20240301'.
            Assert.True(sql.ExecSQL(rfc, "", "", String.Format("INSERT INTO ventas (sucursal, venta, f_emision, cierre, facturado) VALUES ('S1', '{0}', '{1}', 0, 0)", v.Split("|"c))).IsOk)
        Next
        ' March covers sales 1 and 2 but not sale 3, dated 20240410. Only the first two are
        ' stamped with UUID-1.
        Assert.Equal("Ok.", fe.MarcaVentas(rfc, "S1", New Date(2024, 3, 1), New Date(2024, 3, 31), "UUID-1"))
        Dim ventas = XElement.Parse(fe.BuscaVentas(rfc, "S1", New Date(2024, 1, 1), New Date(2024, 12, 31)))
        ' Searched over all of 2024, only sales 1 and 2 come back, the ones MarcaVentas stamped.
        Assert.Equal({"1", "2"}, ventas.Elements("ventas").Select(Function(v) v.Element("ventanumero").Value).ToArray())
        Assert.Equal("UUID-1", sql.SelectSQL(rfc, "", "", "SELECT UUID FROM ventas WHERE venta = '2'").Table.Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SQLWebToolsLlevaElSQLAlServidorSQL()
        ' The web SQL service runs it on the SQL Server stand-in (stubs/SqlServer, 127.0.0.1:1433), in a database of its own.
        Dim t As New SolbeTra.SQLWebTools("http://localhost:8090/SQLConnection.asmx", "Data Source=127.0.0.1,1433;Initial Catalog=w" & id & ";User ID=sa;Password=sa;")
        Assert.Equal("Ok.", t.SQLExec("CREATE TABLE clientes (id INT IDENTITY(1,1) PRIMARY KEY, nombre NVARCHAR(50), saldo FLOAT)"))
        t.CreateInsert("clientes")
        t.AddField("nombre", "O'Neil")
        t.AddField("saldo", 12.5)
        Assert.Equal("Ok.", t.Exec())
        ' Returns "Ok." followed by the new identity value, here 2 for the second row.
        Assert.Equal("Ok.2", t.SQLExec_id("INSERT INTO clientes (nombre, saldo) VALUES ('Ana', 3)"))
        Dim tabla = t.SQLTable("SELECT nombre, saldo FROM clientes ORDER BY id")
        Assert.Equal({"O'Neil", "Ana"}, tabla.Rows.Cast(Of DataRow)().Select(Function(r) r("nombre").ToString()).ToArray())
        Assert.Equal(12.5, CDbl(tabla.Rows(0)("saldo")))
        ' SQLTable throws, and the message names the missing table.
        Assert.Contains("clientez", Assert.Throws(Of Exception)(Function() t.SQLTable("SELECT * FROM clientez")).Message)
    End Sub

End Class
