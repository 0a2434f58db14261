' Wraps a SignalR client connection to a hub proxy named "ChatHub" and reports each outcome as a
' string, "Ok." or text starting with "Error", instead of throwing. connectToServer must run
' first, because it creates the Connection and hub fields that every other method reads.
' identification and the two Send methods call server hub methods. getMessage subscribes to the
' hub's "Send" calls and forwards each payload to listeners through the RecieveData event.
Imports System
Imports Microsoft.AspNet.SignalR.Client


#Region "SIGNALR"
Public Class webSocketsClient
    '################## SIGNALR
    Dim hub As Microsoft.AspNet.SignalR.Client.IHubProxy
    Dim Connection As Microsoft.AspNet.SignalR.Client.HubConnection


    ''' <summary>
    ''' Raised from the handler that getMessage registers, once for each "Send" call the hub pushes,
    ''' with its single string argument.
    ''' </summary>
    Public Event RecieveData(ByVal sData As String)

    Public Sub stopConnection()
        ' Any failure is swallowed here, including a Connection that is still Nothing because
        ' connectToServer never ran.
        Try
            Connection.Stop()
        Catch ex As Exception

        End Try
    End Sub

    Public Function getConnectionStatus() As Integer
        ' Returns the ConnectionState enum as an Integer; unlike the other members, this one has
        ' no Try around it.
        Return Connection.State()
    End Function
    ''' <summary>
    ''' Asigna el nombre de registro de la maquina todos los que tengan el mismo nombre serán los mismos clientes
    ''' </summary>
    ''' <param name="machineIid">Identidad de la máquina</param>
    ''' <param name="machineName">Nombre de la maquina, en el caso de 4POS es su NumCaja Ej.(4POS_1) </param>
    ''' <returns></returns>
    Public Function identification(ByVal machineIid As String, ByVal machineName As String) As String
        Try
            If Connection.State <> Microsoft.AspNet.SignalR.Client.ConnectionState.Connected Then Return "Error: No se ha conectado el servidor"
            ' Wait blocks until the server completes Login, so a server-side failure arrives here
            ' as an exception and is caught below.
            hub.Invoke("Login", machineIid, machineName).Wait()
            Return "Ok."
        Catch ex As Exception
            Return "Error: " + ex.Message()
        End Try
    End Function

    Public Function SendByMachineId(ByVal machineId As String, ByVal message As String)
        Try
            If Connection.State <> Microsoft.AspNet.SignalR.Client.ConnectionState.Connected Then Return "Error: No se ha conectado el servidor"
            ' The returned task is not awaited, so "Ok." only means the call was started; a
            ' failure on the server never reaches this Catch.
            hub.Invoke("SendByMachineId", machineId, message)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " + ex.Message()
        End Try
    End Function

    Public Function SendByConnectinId(ByVal ConnectinId As String, ByVal message As String)
        Try
            If Connection.State <> Microsoft.AspNet.SignalR.Client.ConnectionState.Connected Then Return "Error: No se ha conectado el servidor"
            hub.Invoke("SendByConnectionId", ConnectinId, message)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " + ex.Message()
        End Try
    End Function


    Public Function connectToServer(ByVal sUrl As String) As String
        Try

            ' Checks only that some network adapter is up, not that sUrl is reachable; an
            ' unreachable server instead fails at Start below.
            If Not My.Computer.Network.IsAvailable Then
                Return "Error: No existe conexíon a internet"
            End If

            Connection = New Microsoft.AspNet.SignalR.Client.HubConnection(sUrl)
            ' The proxy must be created before Start, because SignalR does not allow new hub
            ' proxies on a connection that has already started.
            hub = Connection.CreateHubProxy("ChatHub")
            Connection.Start().Wait()
            Return "Ok."
        Catch ex As Exception
            Return "Error:" + ex.Message
        End Try
    End Function


    Public Function getMessage() As String
        Try
            If Connection.State <> Microsoft.AspNet.SignalR.Client.ConnectionState.Connected Then Return "Error: No se ha conectado el servidor"
            ' Processes invocations from the hub
            hub.On("Send",
                    Sub(x)
                        RaiseEvent RecieveData(x)
                    End Sub)

            Return "Ok."
        Catch ex As Exception
            Return "Error: " + ex.ToString()
        End Try
    End Function

End Class
#End Region
