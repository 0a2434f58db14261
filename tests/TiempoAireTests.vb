Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports TiempoAire
Imports Xunit

''' <summary>
''' 008's COM class TiempoAire.Servicios as the host calls it (LlamaAlServicio), its dialogs worked by
''' a thread that waits for each window; the services are the stand-in stubs/WebServices (port 8090),
''' whose data starts with terminal 1001 (PIN 4321, tienda@example.com). Each test first sets up this
''' station for that terminal (NUEVAESTACION).
''' </summary>
<Collection("Ventanas")>
Public Class TiempoAireTests

    ''' <summary>
    ''' The credentials file for this station. Tests delete it to act as an unregistered station and
    ''' overwrite it to point at another terminal.
    ''' </summary>
    Private Shared ReadOnly Archivo As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SolbeRix", "tmabep.dll")
    ''' <summary>
    ''' Anterior, Fallo and Terminada are shared by the test thread, the helper thread and the step
    ''' functions. The Ventanas collection keeps xUnit from running tests of this class in parallel,
    ''' so one call's state is never mixed with another's.
    ''' </summary>
    Private Shared Anterior As Form
    Private Shared Fallo As String
    Private Shared Terminada As Boolean

    ''' <summary>
    ''' Runs before each test because xUnit builds a new instance per test. Every test therefore
    ''' starts registered to terminal 1001, and the test fails unless registration returns "Ok.".
    ''' </summary>
    Public Sub New()
        Assert.Equal("Ok.", Llama("NUEVAESTACION", En(Of frmRecuperaIDPOS)(Sub(f)
                                                                                Pon(f, "txtIDPOS", "1001")
                                                                                Pon(f, "txtPIN", "4321")
                                                                                Pon(f, "txtCorreo", "tienda@example.com")
                                                                                Pulsa(f, "cmdAceptar")
                                                                            End Sub)))
    End Sub

    <Fact>
    Public Sub RecargaRestaDelSaldoYSaleEnElReporte()
        Dim saldo As Decimal = SaldoDe("CONSULTASALDO")
        Dim r As String = Llama("RECARGA", En(Of frmRecargaTAE)(Sub(f)
                                                                     Pon(f, "cbCarrier", "Tel") ' typed, not yet a carrier
                                                                     Pon(f, "cbCarrier", "Telcel")
                                                                     Pon(f, "cbMontos", "20")
                                                                     Pon(f, "txtNumero", "5512345678")
                                                                     Pon(f, "txtRepNumero", "5512345678")
                                                                     Pulsa(f, "cmdAceptar")
                                                                 End Sub))
        Assert.StartsWith("Recarga registrada con folio ", r)
        Assert.Equal(saldo - 20, SaldoDe("CONSULTASALDO"))
        ' Splitting on spaces and commas, "Recarga registrada con folio X, ..." gives Recarga,
        ' registrada, con, folio, X, so index 4 is the folio.
        Dim folio As String = r.Split(" "c, ","c)(4)
        Dim filas As List(Of DataRowView) = Nothing
        ' Busca closes the report with cmdCancelar, which is why the call reports a cancellation
        ' even though the search succeeded.
        Assert.Equal("Operación cancelada por el usuario", Llama("CONSULTARECARGAS", En(Of frmConsultaMovimientos)(Sub(f) filas = Busca(f))))
        Assert.Contains(filas, Function(c) c("folio").ToString() = folio AndAlso c("numero") = "5512345678")
        ' The report's client is pointed at an unreachable address. The message window it raises
        ' is closed, and then the report window, now on top again, is cancelled.
        Assert.Equal("Operación cancelada por el usuario", Llama("CONSULTARECARGAS", SinServicio(Of frmConsultaMovimientos)("t"), En(Of frmMensaje)(Sub(m) m.Close()), En(Of frmConsultaMovimientos)(Sub(f) Pulsa(f, "cmdCancelar"))))
    End Sub

    <Fact>
    Public Sub RecargaConNumerosDistintosNoSeEnvia()
        Dim saldo As String = Llama("CONSULTASALDO")
        Dim aviso As String = ""
        ' The mismatch raises a warning and returns to the recharge form. Cancelling that form
        ' brings one more message, which is closed.
        Assert.Equal("Operación cancelada por el usuario", Llama("RECARGA", En(Of frmRecargaTAE)(Sub(f)
                                                                                                      Pon(f, "cbCarrier", "Telcel")
                                                                                                      Pon(f, "cbMontos", "20")
                                                                                                      Pon(f, "txtNumero", "5512345678")
                                                                                                      Pon(f, "txtRepNumero", "5512345679")
                                                                                                      Pulsa(f, "cmdAceptar")
                                                                                                  End Sub),
                                                                 En(Of frmMensaje)(Sub(m)
                                                                                       aviso = m.Controls("txtMensaje").Text
                                                                                       m.Close()
                                                                                   End Sub),
                                                                 En(Of frmRecargaTAE)(Sub(f) Pulsa(f, "cmdCancelar")),
                                                                 En(Of frmMensaje)(Sub(m) m.Close())))
        Assert.Equal("La confirmación del número es diferente al número ingresado", aviso)
        ' The balance is compared as formatted text, so any change to it would show.
        Assert.Equal(saldo, Llama("CONSULTASALDO"))
    End Sub

    <Fact>
    Public Sub PagoDeServicioRestaDelSaldoYSaleEnElReporte()
        Dim saldo As Decimal = SaldoDe("CONSULTASALDOSRV")
        ' TickCount makes a reference unlikely to repeat between runs, so the match in the report
        ' finds this payment.
        Dim referencia As String = "R" & Environment.TickCount
        Dim r As String = Llama("PAGOSERVICIOS", En(Of frmPagodeServicios)(Sub(f)
                                                                                Pon(f, "cbProveed", "CFE")
                                                                                Pon(f, "txtReferencia", referencia)
                                                                                Pon(f, "txtConfirmacion", referencia)
                                                                                Pon(f, "txtMonto", "10")
                                                                                Pulsa(f, "cmdAceptar")
                                                                            End Sub))
        Assert.StartsWith("Pago registrado con folio ", r)
        Assert.Equal(saldo - 10, SaldoDe("CONSULTASALDOSRV"))
        Dim filas As List(Of DataRowView) = Nothing
        Llama("CONSULTAMOVSSRV", En(Of frmConsultaMovimientosServicios)(Sub(f) filas = Busca(f)))
        Assert.Contains(filas, Function(c) c("referencia") = referencia AndAlso c("proveedor") = "CFE")
        Assert.Equal("Operación cancelada por el usuario", Llama("CONSULTAMOVSSRV", SinServicio(Of frmConsultaMovimientosServicios)("PagosWS"), En(Of frmMensaje)(Sub(m) m.Close()), En(Of frmConsultaMovimientosServicios)(Sub(f) Pulsa(f, "cmdCancelar"))))
    End Sub

    <Theory>
    <InlineData("REPORTAPAGO", "frmDepositos", "CONSULTAPAGOS")>
    <InlineData("REPORTAPAGOSRV", "frmDepositosServicios", "CONSULTAPAGOSSRV")>
    Public Sub DepositoReportadoSaleEnLaConsulta(reporte As String, forma As String, consulta As String)
        Dim referencia As String = "D" & Environment.TickCount
        Dim aviso As String = ""
        ' Both deposit windows are matched as Form, and the name from the theory picks which one
        ' the step waits for.
        Llama(reporte, En(Of Form)(Sub(f)
                                       Elige(f, "cbBancos", "BBVA")
                                       Elige(f, "cbCuentas", "9876543210")
                                       Pon(f, "txtReferencia", referencia)
                                       Pon(f, "txtMonto", "250")
                                       Pulsa(f, "cmdAceptar")
                                   End Sub, forma),
                       En(Of frmMensaje)(Sub(m)
                                             aviso = m.Controls("txtMensaje").Text
                                             m.Close()
                                         End Sub))
        Assert.Equal("Reporte exitoso, debe esperar a que se active su saldo", aviso)
        Dim filas As List(Of DataRowView) = Nothing
        Llama(consulta, En(Of frmConsultaDepositos)(Sub(f) filas = Busca(f)))
        ' The service deposit is expected to have an empty account column, while the other keeps
        ' the chosen account.
        Assert.Contains(filas, Function(c) c("referencia") = referencia AndAlso c("banco") = "BBVA" AndAlso c("monto") = 250 AndAlso c("cuenta") = If(forma = "frmDepositos", "9876543210", ""))
    End Sub

    <Fact>
    Public Sub CuentasPagoMuestraLasCuentas()
        Dim texto As String = ""
        Assert.Equal("Ok.", Llama("CUENTASPAGO", En(Of frmMensaje)(Sub(m)
                                                                        texto = m.Controls("txtMensaje").Text
                                                                        m.Close()
                                                                    End Sub)))
        ' Each bank is followed by its account line, with a blank line between banks.
        Assert.Equal("Banamex" & vbNewLine & "Cuenta 0123456789" & vbNewLine & vbNewLine & "BBVA" & vbNewLine & "Cuenta 9876543210", texto)
    End Sub

    <Fact>
    Public Sub AltaPDVRegistraUnaTerminalNueva()
        Dim aviso As String = ""
        Assert.Equal("Ok.", Llama("ALTAPDV", En(Of frmAltaPDV)(Sub(f)
                                                                    Pon(f, "txtNombre", "Tienda Norte")
                                                                    Pon(f, "txtCorreo", "norte@example.com")
                                                                    Pulsa(f, "cmdAceptar")
                                                                End Sub),
                                            En(Of frmMensaje)(Sub(m)
                                                                  aviso = m.Controls("txtMensaje").Text
                                                                  m.Close()
                                                              End Sub)))
        Assert.StartsWith("Su punto de venta quedó registrado con el ID ", aviso)
        ' The new terminal has no balance yet.
        Assert.Equal(FormatCurrency(0), Llama("CONSULTASALDO"))
    End Sub

    <Fact>
    Public Sub AcercaDeYOperacionDesconocida()
        ' The "About" call returns an empty string. The lower-case "recarga" is not recognised, so
        ' operation names are case-sensitive.
        Assert.Equal("", Llama("ACERCADE", En(Of frmAcerca)(Sub(f) Pulsa(f, "cmdAceptar"))))
        Assert.Equal("Operación inválida", Llama("recarga"))
    End Sub

    <Fact>
    Public Sub SinRegistroLasOperacionesSeNiegan()
        File.Delete(Archivo)
        ' Without the credentials file, each operation answers with its own refusal. RECARGA asks
        ' twice, and both questions are answered No.
        Assert.Equal("La operación no pudo ser procesada correctamente, inténtelo más tarde", Llama("CONSULTASALDO"))
        Assert.Equal("No puede hacer uso de esta funcionalidad, su punto de venta debe estar registrado", Llama("CONSULTAMOVSSRV"))
        Assert.Equal("Operación cancelada por el usuario", Llama("RECARGA", En(Of frmPregunta)(Sub(p) Pulsa(p, "btnNo")), En(Of frmPregunta)(Sub(p) Pulsa(p, "btnNo"))))
    End Sub

    <Fact>
    Public Sub SaldoDeTerminalDesconocidaDaElAvisoDelServicio()
        ' The credentials file holds its lines shifted up by 12 (key 777).
        File.WriteAllLines(Archivo, {"9999", "1111"}.Select(Function(s) String.Concat(s.Select(Function(c) ChrW(AscW(c) + 12)))))
        Assert.Equal("No es posible consultar su saldo en este momento.", Llama("CONSULTASALDO"))
    End Sub

    <Fact>
    Public Sub LaTablaAbonostaeEnMySQL()
        Dim cs As String = "Server=/run/mysqld/mysqld.sock;Protocol=Unix;Database=solberix;User ID=solberix;Password=solberix"
        Using cn As New MySqlConnector.MySqlConnection(cs)
            cn.Open()
            ' Dropping the table makes the component look for it, so the first call shows the
            ' refusal given when the table is missing.
            Call New MySqlConnector.MySqlCommand("DROP TABLE IF EXISTS abonostae", cn).ExecuteNonQuery()
            ' The given CREATE TABLE ends in TYPE = MyISAM, which MariaDB no longer takes, so without the table every operation is refused.
            Assert.StartsWith("No puede utilizar este componente", New Servicios().LlamaAlServicio("XYZ", sCadenaDeConexionSolbeRix:=cs))
            ' Created with ENGINE instead of TYPE, so the table exists and the unknown operation
            ' "XYZ" gets past the table check.
            Call New MySqlConnector.MySqlCommand("CREATE TABLE abonostae (id INT NOT NULL, PRIMARY KEY(id)) ENGINE = MyISAM", cn).ExecuteNonQuery()
        End Using
        Assert.Equal("Operación inválida", New Servicios().LlamaAlServicio("XYZ", sCadenaDeConexionSolbeRix:=cs))
    End Sub

    <Fact>
    Public Sub LaTablaAbonostaeEnSQLServer()
        ' The SQL Server stand-in (stubs/SqlServer): the first call creates the table, the next finds it.
        Dim cs As String = Servidor.Conexion()
        Assert.Equal("Operación inválida", New Servicios().LlamaAlServicio("XYZ", sCadenaDeConexionSolbeRix:=cs))
        ' The first call must have created abonostae, so one row comes back from
        ' Information_Schema. The second call then finds the table and answers the same way.
        Assert.Equal(1, New SolbeTra.GlobalFunctions().SQLTable("SELECT TABLE_NAME FROM Information_Schema.Tables WHERE TABLE_NAME = 'abonostae'", cs).Rows.Count)
        Assert.Equal("Operación inválida", New Servicios().LlamaAlServicio("XYZ", sCadenaDeConexionSolbeRix:=cs))
    End Sub

    ''' <summary>
    ''' Calls the operation; meanwhile each step waits for its window (one other than the previous
    ''' step's, and not one closed a moment ago) and works it on the window's thread once it takes
    ''' input. A step whose window does not come, or a call still open 30 s after its last step, fails
    ''' the test: the open windows are closed until the call returns. A step still waiting when the
    ''' call returns fails at once.
    ''' </summary>
    Private Function Llama(operacion As String, ParamArray pasos() As Func(Of Boolean)) As String
        ' Resets the state shared with the helper thread, so nothing is left over from the
        ' previous call.
        Anterior = Nothing
        Fallo = Nothing
        Terminada = False
        ' Runs the steps in order and stops at the first one that fails. It then waits up to 300 ×
        ' 100 ms = 30 s for the call to return, and if the call is still open it closes visible
        ' windows every 500 ms until it returns.
        Dim hilo As New Thread(Sub()
                                   For Each paso In pasos
                                       If Not paso() Then Exit For
                                   Next
                                   For i As Integer = 1 To 300
                                       If Terminada OrElse Fallo IsNot Nothing Then Exit For
                                       Thread.Sleep(100)
                                   Next
                                   If Not Terminada AndAlso Fallo Is Nothing Then Fallo = "La llamada no terminó después de sus pasos"
                                   Do Until Terminada
                                       Try
                                           ' ToList takes a snapshot; enumerating OpenForms while
                                           ' another thread opens or closes a window can throw
                                           ' InvalidOperationException, which is ignored until the
                                           ' next pass.
                                           For Each x As Form In Application.OpenForms.Cast(Of Form)().Where(Function(v) v.Visible).ToList()
                                               ' BeginInvoke runs Close on the window's own thread
                                               ' without blocking this one.
                                               x.BeginInvoke(New Action(AddressOf x.Close))
                                           Next
                                       Catch ex As InvalidOperationException
                                       End Try
                                       Thread.Sleep(500)
                                   Loop
                               End Sub)
        ' A background thread does not keep the test process alive if the call never returns.
        hilo.IsBackground = True
        hilo.Start()
        ' The service runs on the test thread and shows its dialogs modally, so this line blocks
        ' until they are closed.
        Dim r As String = New Servicios().LlamaAlServicio(operacion)
        Terminada = True
        hilo.Join()
        ' The failure text is followed by the call's result, so both appear when the test fails.
        Assert.True(Fallo Is Nothing, Fallo & ": " & r)
        Return r
    End Function

    Private Function En(Of T As Form)(accion As Action(Of T), Optional nombre As String = Nothing) As Func(Of Boolean)
        Return Function()
                   ' Polls up to 300 × 100 ms = 30 s. The polling stops early when the call has
                   ' returned.
                   For i As Integer = 1 To 300
                       Thread.Sleep(100)
                       If Terminada Then Exit For
                       Dim f As T = Nothing
                       Try
                           ' Takes the newest matching window. DialogResult None skips one already
                           ' closing, and excluding Anterior keeps a step from reusing the
                           ' previous step's window.
                           f = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(x) x.Visible AndAlso x.DialogResult = DialogResult.None AndAlso x IsNot Anterior AndAlso (nombre Is Nothing OrElse x.Name = nombre))
                       Catch ex As InvalidOperationException
                       End Try
                       ' A visible window can still be refused by Trabaja when another window lies
                       ' over it, and then polling goes on.
                       If f IsNot Nothing AndAlso Trabaja(f, accion) Then
                           Anterior = f
                           Return True
                       End If
                   Next
                   Fallo = "No se abrió una ventana " & GetType(T).Name & " que tomara la entrada"
                   Return False
               End Function
    End Function

    ''' <summary>
    ''' On the window's thread: works the window if it takes input with no window over it (it is the
    ''' last one shown that is still open); False if not, or if its thread does not answer within a second.
    ''' </summary>
    Private Shared Function Trabaja(Of T As Form)(f As T, accion As Action(Of T)) As Boolean
        ' listo is set once under candado by whichever side comes first: the window callback or
        ' the timed-out waiter. A callback that arrives after the timeout sees a value and returns
        ' without running the action.
        Dim candado As New Object
        Dim listo As Boolean? = Nothing
        Dim respuesta As New ManualResetEventSlim()
        Try
            f.BeginInvoke(Sub()
                              SyncLock candado
                                  If listo.HasValue Then Return
                                  ' CanFocus is False while a modal window disables f, and f must
                                  ' be the last visible window, so a window under a dialog is not
                                  ' worked.
                                  listo = f.CanFocus AndAlso f.DialogResult = DialogResult.None AndAlso Application.OpenForms.Cast(Of Form)().Last(Function(x) x.Visible) Is f
                              End SyncLock
                              ' Signals before running the action, because the action may open a
                              ' modal dialog and not return until that dialog closes.
                              respuesta.Set()
                              If listo Then accion(f)
                          End Sub)
        Catch ex As InvalidOperationException
            Return False
        End Try
        ' Waits at most one second for the window's thread; a thread that does not answer counts
        ' as not ready.
        respuesta.Wait(1000)
        SyncLock candado
            If Not listo.HasValue Then listo = False
            Return listo.Value
        End SyncLock
    End Function

    Private Shared Sub Pon(f As Form, control As String, texto As String)
        ' Searches child controls at every depth. A control that is not found leaves an empty
        ' array, and index 0 then throws IndexOutOfRangeException.
        f.Controls.Find(control, True)(0).Text = texto
    End Sub

    Private Shared Sub Elige(f As Form, lista As String, texto As String)
        Dim cb = CType(f.Controls.Find(lista, True)(0), ComboBox)
        ' FindStringExact returns -1 when no item matches, and SelectedIndex -1 clears the
        ' selection.
        cb.SelectedIndex = cb.FindStringExact(texto)
    End Sub

    Private Shared Sub Pulsa(f As Form, boton As String)
        CType(f.Controls.Find(boton, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' A report window whose service (the web-service client in its field cliente) is out of reach
    ''' when its search is pressed: the connection message is to come.
    ''' </summary>
    Private Function SinServicio(Of T As Form)(cliente As String) As Func(Of Boolean)
        Return En(Of T)(Sub(f)
                            ' Reads the private instance field by name and sets its Url
                            ' late-bound. Nothing listens on port 1, so the search fails to
                            ' connect.
                            GetType(T).GetField(cliente, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f).Url = "http://localhost:1/"
                            Pulsa(f, "cmdAceptar")
                        End Sub)
    End Function

    Private Function SaldoDe(operacion As String) As Decimal
        ' NumberStyles.Currency accepts the current culture's symbol and separators, so the
        ' currency text the call returns parses to a number.
        Return Decimal.Parse(Llama(operacion), Globalization.NumberStyles.Currency)
    End Function

    ''' <summary>
    ''' Asks for today's records in a report window and closes it; gives back the rows shown.
    ''' </summary>
    Private Shared Function Busca(f As Form) As List(Of DataRowView)
        Pulsa(f, "cmdAceptar")
        ' Rows not bound to a DataRowView, such as the grid's new-row placeholder, give Nothing
        ' and are dropped. Single expects the window to hold exactly one grid.
        Dim filas = f.Controls.OfType(Of DataGridView)().Single().Rows.Cast(Of DataGridViewRow)().Select(Function(r) TryCast(r.DataBoundItem, DataRowView)).Where(Function(r) r IsNot Nothing).ToList()
        Pulsa(f, "cmdCancelar")
        Return filas
    End Function

End Class
