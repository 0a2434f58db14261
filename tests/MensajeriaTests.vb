Imports System.Collections.Concurrent
Imports System.Reflection
Imports Xunit

''' <summary>
''' 006's live messaging (webSocketsClient) against the ChatHub stand-in that .ci/run starts on
''' http://localhost:8092/ (stubs/SignalRHub).
''' </summary>
Public Class MensajeriaTests

    Private Const Hub As String = "http://localhost:8092/"

    <Fact>
    Public Sub LosMensajesLleganPorMaquinaYPorConexion()
        ' Nothing answers on port 1, so the connection failure comes back as text starting with
        ' "Error:" instead of an exception.
        Assert.StartsWith("Error:", New SolbeTra.webSocketsClient().connectToServer("http://localhost:1/"))
        Dim a As New SolbeTra.webSocketsClient
        Dim b As New SolbeTra.webSocketsClient
        Assert.Equal("Ok.", a.connectToServer(Hub))
        Assert.Equal("Ok.", b.connectToServer(Hub))
        Assert.Equal(1, b.getConnectionStatus())
        ' The event may fire on another thread. The collection hands the text to the test thread,
        ' where TryTake waits up to 10000 ms for it.
        Dim recibidos As New BlockingCollection(Of String)
        AddHandler b.RecieveData, Sub(s) recibidos.Add(s)
        Assert.Equal("Ok.", b.getMessage())
        Dim maquina = Guid.NewGuid().ToString("N")
        ' Registers b under this machine id so that SendByMachineId can reach it.
        Assert.Equal("Ok.", b.identification(maquina, "4POS_1"))
        Dim m As String = Nothing
        Assert.Equal("Ok.", a.SendByMachineId(maquina, "hola"))
        Assert.True(recibidos.TryTake(m, 10000))
        Assert.Equal("hola", m)
        ' The private Connection field is read by reflection. Its ConnectionId is then read by
        ' late binding on Object.
        Dim conexion = GetType(SolbeTra.webSocketsClient).GetField("Connection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(b)
        Assert.Equal("Ok.", a.SendByConnectinId(conexion.ConnectionId, "adios"))
        Assert.True(recibidos.TryTake(m, 10000))
        Assert.Equal("adios", m)
        b.stopConnection()
        ' After stopConnection, sending is refused with this message.
        Assert.Equal("Error: No se ha conectado el servidor", b.SendByMachineId(maquina, "x"))
        a.stopConnection()
    End Sub

End Class
