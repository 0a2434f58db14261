Imports Microsoft.Azure
Imports Microsoft.Azure.Management
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports Newtonsoft.Json.JsonConvert
Imports Newtonsoft.Json
Imports System.IdentityModel.Tokens.Jwt
Imports Microsoft.IdentityModel.Clients.ActiveDirectory
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports Cassandra
Imports Microsoft.WindowsAzure
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.Azure.ActiveDirectory.GraphClient
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.WindowsAzure.Storage.RetryPolicies
Imports RestSharp
Imports Microsoft

Partial Public Class SolbeTra


    Public Function ColoniasDeCodigoPOSTAL(codigopostal As String) As String
        Dim webneo As New Global.CFDI33.net.solberix.poscloud.pos
        Return webneo.ColoniasDeCodigoPOSTAL(codigopostal)
    End Function

    Public Function latitudLongitud(codigopostal As String, SubLocality As String) As String
        Dim webneo As New Global.CFDI33.net.solberix.poscloud.pos
        Return webneo.latitudLongitud(codigopostal, SubLocality)
    End Function

        ''' <summary>
        ''' Returns the answer of the timbrado service's ventaFacturada for this RFC and sale GUID
        ''' unchanged.
        ''' </summary>
        Public Function ventaFacturada(rfc As String, GUIDVenta As String) As String
        Dim webtimbra As New net.solberix.timbrado.ZaldaTra
        Return webtimbra.ventaFacturada(rfc, GUIDVenta)
    End Function


    Public Function enviaCorreo(ByVal fromAddressName As String, ByVal toAddress As String, ByVal toAddressName As String, ByVal Subject As String, ByVal body As String, ByVal IsHTML As Boolean, ByVal Attach1 As String, ByVal Attach2 As String) As String
        Try
            ' Every mail call requires a started session; without one the method returns this
            ' message and sends nothing.
            If AccessGranted = False Then
                Return "No se iniciado su cuenta en la nube use el Metodo StartGalviRen"
            End If
            Dim myweb As New Global.CFDI33.com.solberix.wsCorreo
            ' The four branches cover each combination of present or empty attachments. Each
            ' present attachment travels as its file name plus its contents in Base64, and an
            ' absent one as two empty strings.
            If Not String.IsNullOrEmpty(Attach1) And Not String.IsNullOrEmpty(Attach2) Then
                Return myweb.EnviaCorreoCuenta(m_rfc, fromAddressName, toAddress, toAddressName, Subject, body, "YOUR_MAIL_SERVICE_PASSWORD", IsHTML, System.IO.Path.GetFileName(Attach1), Convert.ToBase64String(System.IO.File.ReadAllBytes(Attach1)), Path.GetFileName(Attach2), Convert.ToBase64String(System.IO.File.ReadAllBytes(Attach2)))
            End If
            If Not String.IsNullOrEmpty(Attach1) And String.IsNullOrEmpty(Attach2) Then
                Return myweb.EnviaCorreoCuenta(m_rfc, fromAddressName, toAddress, toAddressName, Subject, body, "YOUR_MAIL_SERVICE_PASSWORD", IsHTML, System.IO.Path.GetFileName(Attach1), Convert.ToBase64String(System.IO.File.ReadAllBytes(Attach1)), "", "")
            End If
            If String.IsNullOrEmpty(Attach1) And Not String.IsNullOrEmpty(Attach2) Then
                Return myweb.EnviaCorreoCuenta(m_rfc, fromAddressName, toAddress, toAddressName, Subject, body, "YOUR_MAIL_SERVICE_PASSWORD", IsHTML, "", "", Path.GetFileName(Attach2), Convert.ToBase64String(System.IO.File.ReadAllBytes(Attach2)))
            End If
            If String.IsNullOrEmpty(Attach1) And String.IsNullOrEmpty(Attach2) Then
                Return myweb.EnviaCorreoCuenta(m_rfc, fromAddressName, toAddress, toAddressName, Subject, body, "YOUR_MAIL_SERVICE_PASSWORD", IsHTML, "", "", "", "")
            End If
        Catch ex As Exception
            ' A missing or unreadable attachment file makes ReadAllBytes throw, so that case also
            ' ends up here as text.
            Return "Error al enviar el correo: " & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' The RFC is trimmed and upper-cased before lookup, so " abc " and "ABC" find the same record.
    ''' Any exception becomes a fixed message.
    ''' </summary>
    Public Function servidor(ByVal rfc As String) As String
        Try
            Return buscaRFC(rfc.Trim.ToUpper)
        Catch ex As Exception
            Return "Error al buscar servidor"
        End Try
    End Function

    ''' <summary>
    ''' Returns the record only when obtenerRfc reports "Ok."; any other outcome gives Nothing.
    ''' </summary>
    Private Function searchAccount(ByVal Account As String) As rfcs
        Dim reg As New rfcs(Account)
        reg.obtenerRfc()
        If reg.Mensaje = "Ok." Then
            Return reg
        End If
        Return Nothing
    End Function

    Private Function buscaRFC(ByVal sRfc As String) As String
        Dim reg As New rfcs(sRfc)
        reg.obtenerRfc()
        If reg.Mensaje = "Ok." Then
            ' The result is the url alone, or the url and the cassandra value joined by ";", for
            ' example "u;c". Callers must split on ";" to get the second part.
            If String.IsNullOrEmpty(reg.cassandra) Then
                Return reg.url
            Else
                Return reg.url & ";" & reg.cassandra
            End If
        Else
            Return "No se encontro servidor para RFC: " & sRfc
        End If
    End Function

    ''' <summary>
    ''' Stores the message in two places: a row marked entendido "NO" holding the short text, then
    ''' the full XML as a blob named after that row's RowKey. getMessage and deleteMessage rely on
    ''' that naming.
    ''' </summary>
    Public Function insertMessage(ByVal rfc As String, ByVal emisor As String, ByVal receptor As String, ByVal xmlMensaje As String, ByVal mensajeCorto As String) As String
        Try
            Dim reg As New mensajes(rfc, receptor)
            reg.emisor = emisor
            reg.receptor = receptor
            reg.entendido = "NO"
            reg.mensajeCorto = mensajeCorto
            reg.insertOrUpdate()

            ' The storage is opened with the RFC for both arguments, the same way getMessage and
            ' deleteMessage open it, so all three address the same blobs.
            Dim myst As New POSStorage(rfc, rfc)
            myst.upload(reg.RowKey & ".xml", xmlMensaje)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function
    Public Function getMessages(ByVal rfc As String, ByVal receptor As String) As String
        Dim reg As New mensajes(rfc, receptor)
        Return reg.obtenerMensajes(rfc, receptor, 10)
    End Function
    ''' <summary>
    ''' guidMensaje is the RowKey that insertMessage used, and ".xml" is appended exactly as at
    ''' upload.
    ''' </summary>
    Public Function getMessage(ByVal rfc As String, ByVal guidMensaje As String) As String
        Dim myst As New POSStorage(rfc, rfc)
        Return myst.downloadString(guidMensaje & ".xml")
    End Function
    ''' <summary>
    ''' Builds the key in memory, without reading the row first. The row is deleted before the blob;
    ''' if deleting the row fails, the blob is left alone and the error is returned.
    ''' </summary>
    Public Function deleteMessage(ByVal rfc As String, ByVal guidMensaje As String) As String
        Dim msj As New mensajes
        msj.PartitionKey = rfc
        msj.RowKey = guidMensaje
        Try
            msj.delete()

            ' A blob that cannot be deleted is ignored, so "Ok." only confirms that the row was
            ' removed.
            Try
                Dim myst As New POSStorage(rfc, rfc)
                myst.Delete(msj.RowKey & ".xml")
            Catch ex As Exception
            End Try
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Only upgrades of this account whose RowKey sorts after lastUpgrade are listed. Single quotes
    ''' are doubled so the value stays inside the filter literal; for example, a'b becomes 'a''b'.
    ''' </summary>
    Public Function getUpgrades(lastUpgrade As String) As String
        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return "Errror: No se ha iniciado con el metodo StartGalviRen"
        End If
        Dim myserv As New upgrades(m_rfc, "", "")
        Console.WriteLine("PartitionKey eq '" & m_rfc & "' and RowKey gt '" & Replace(lastUpgrade, "'", "''") & "'")
        Return myserv.getUpgrades("PartitionKey eq '" & m_rfc & "' and RowKey gt '" & Replace(lastUpgrade, "'", "''") & "'")
    End Function

    ''' <summary>
    ''' Returns a String in every path despite the Object return type. Successful results start with
    ''' "Ok." and errors start with the session message or "Error: ".
    ''' </summary>
    Public Function getUpgrade(UpgradeGuid As String, PathToSave As String) As Object


        If AccessGranted = False Then
            MensajeError = "Errror: No se ha iniciado con el metodo StartGalviRen"
            Return "Errror: No se ha iniciado con el metodo StartGalviRen"
        End If

        Try
            Dim myweb As New Global.CFDI33.net.solberix.poscloud.pos
            ' The bytes are downloaded before the record is read, from the "upgrades" container
            ' under UpgradeGuid plus ".upg", which is the name insertaUpgrade gives them.
            Dim data As Byte() = myweb.obtenerBytesFenriBex("upgrades", UpgradeGuid & ".upg")

            ' The record supplies the file name to save under. A lookup that does not return "Ok."
            ' returns its message, and nothing is written.
            Dim myserv As New upgrades(m_rfc, UpgradeGuid, "")
            myserv.getUpgrade()
            If myserv.Mensaje <> "Ok." Then
                Return myserv.Mensaje
            End If


            ' Any existing file of that name is replaced.
            If System.IO.File.Exists(System.IO.Path.Combine(PathToSave, myserv.fileName)) Then
                System.IO.File.Delete(System.IO.Path.Combine(PathToSave, myserv.fileName))
            End If
            System.IO.File.WriteAllBytes(System.IO.Path.Combine(PathToSave, myserv.fileName), data)

            ' The file name is appended straight after "Ok.", for example "Ok.setup.zip". Callers
            ' strip the first three characters to get it.
            Return "Ok." & myserv.fileName
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

    Public Function insertaUpgrade(Cuenta As String, sFile As String) As String
        If AccessGranted = False Then
            Return "No se iniciado el acceso a la cuenta de cydaro"
        End If
        ' The row is written first, and its RowKey then names the blob. That RowKey is the
        ' UpgradeGuid that getUpgrade later expects.
        Dim ftp As New upgrades(Me, Cuenta, Path.GetFileName(sFile))
        ftp.insertOrUpdate()
        ' If the upload fails, the row already inserted stays in place and the error text is
        ' returned.
        Return insertarBytes("upgrades", ftp.RowKey & ".upg", System.IO.File.ReadAllBytes(sFile))
    End Function

    ''' <summary>
    ''' The container name is lower-cased before use, so "Upgrades" and "upgrades" are the same
    ''' container.
    ''' </summary>
    Public Function insertarBytes(ByVal container As String, ByVal file As String, ByVal Data As Byte()) As String
        Try
            Dim myst As New SolbeTra.storageTool(container.ToLower)
            myst.uploadBytes(file, Data)
            Return "Ok."
        Catch ex As Exception
            Return "Error:" & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Nothing reaches the service unless key equals the fixed key; otherwise the method returns
    ''' "Error en key".
    ''' </summary>
    Public Function nuevoUsurioGlobo(ByVal key As String, rfc As String, correo As String, usuario As String, nombre As String, password As String, telefono As String, iddispositivo As String, fechaAlta As String, sistema As String) As String
        If key <> "YOUR_GLOBO_KEY" Then
            Return "Error en key"
        End If
        Dim cydaro As New Global.CFDI33.net.solberix.poscloud.pos
        Return cydaro.nuevoUsuarioCydaRoGlobo(rfc, correo, usuario, nombre, password, telefono, iddispositivo, fechaAlta, sistema)
    End Function
    Public Function uuidPorSerieFolio(rfc As String, serie As String, nFolio As String) As String
        Dim webcydaro As New Global.CFDI33.net.solberix.poscloud.pos
        Return webcydaro.uuidPorSerieFolio(rfc, serie, nFolio.ToString)
    End Function

    ''' <summary>
    ''' Starts at the stored folio plus one and asks the service whether that serie/folio already
    ''' has a UUID. Each occupied number advances the counter and saves it. For example, with 41
    ''' stored and 42 taken but 43 free, it saves 43 and returns 43.
    ''' </summary>
    Public Function siguienteFolio(rfc As String, serie As String) As Integer
        Dim fol As New folios(rfc, serie)
        fol.obtenerFolio()
        Dim myFolio As Integer = Val2(fol.folio) + 1
        Dim mywebPOS As New Global.CFDI33.net.solberix.poscloud.pos
        Dim respuesta As String
        While True
            respuesta = mywebPOS.uuidPorSerieFolio(rfc, serie, myFolio.ToString)
            ' An empty answer means the number is free, and it is returned.
            If String.IsNullOrEmpty(respuesta) Then
                Exit While
            End If

            ' Any non-empty answer not starting with "Ok." is kept in MensajeError and stops the
            ' search, returning the number being tested.
            If respuesta.Substring(0, 3) <> "Ok." Then
                MensajeError = respuesta
                Exit While
            End If
            myFolio += 1
            fol.folio = myFolio
            fol.insertOrUpdate()
        End While

        Return myFolio
    End Function

    ''' <summary>
    ''' Reads the next number without asking the service and without saving anything.
    ''' </summary>
    Public Function foliador(rfc As String, serie As String) As Integer
        Dim fol As New folios(rfc, serie)
        fol.obtenerFolio()
        Return Val2(fol.folio) + 1
    End Function

    ''' <summary>
    ''' Records the series and folio of the global invoice under the RFC and UUID. On failure it
    ''' returns the full exception text, with no "Error" prefix.
    ''' </summary>
    Public Function insertaFacturaGlobal(rfc As String, uuid As String, serie As String, folio As Integer) As String
        Try
            Dim fgl As New facturasglobales(rfc, uuid)
            fgl.serie = serie
            fgl.folio = folio
            fgl.insertOrUpdate()
            Return "Ok."
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string unless Key equals the fixed key.
    ''' </summary>
    Public Function getAzure(Key As String) As String
        If Key <> "YOUR_AZURE_KEY" Then
            Return ""
        End If
        Return servidorAzure
    End Function

    'Storage
    Public Function SetCloudSessionValue(sKey As String, sData As String) As String
        ' The cloud-data methods below return "Access denied" when authorizedAccess fails. The two
        ' list methods also set MensajeError.
        If authorizedAccess() = False Then
            Return "Access denied"
        End If
        Try
            ' Keys are trimmed and lower-cased, so " MiVar" and "mivar" address the same entry.
            ' hasBlob "NO" means the value is kept inline in sData.
            Dim csd As New cloudData(Me, sKey.Trim.ToLower)
            csd.sData = sData
            csd.hasBlob = "NO"
            csd.insertOrUpdate()
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try

    End Function
    Public Function GetCloudSessionValue(sKey As String) As String
        If authorizedAccess() = False Then
            Return "Access denied"
        End If
        Try
            Dim reg As New cloudData(Me, sKey.Trim.ToLower)
            reg.getItem()
            If reg.Mensaje <> "Ok." Then
                Return reg.Mensaje
            End If
            ' Entries saved through SetCloudBlob or SetDescriptionCloudBlob have an empty sData,
            ' so for them this returns "".
            Return reg.sData
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    Public Function SetCloudBlob(sKey As String, sData As String) As String
        If authorizedAccess() = False Then
            Return "Access denied"
        End If
        Try
            Dim csd As New cloudData(Me, sKey.Trim.ToLower)
            csd.sData = ""
            ' The row keeps only the marker and an empty sData. The content goes into a blob named
            ' by the same normalized key under the account's container.
            csd.hasBlob = "YES"
            csd.insertOrUpdate()
            Dim st As New storageTool(getAccount)
            st.upload(sKey.ToLower.Trim, sData)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    Public Function SetDescriptionCloudBlob(sKey As String, sData As String, description As String) As String
        If authorizedAccess() = False Then
            Return "Access denied"
        End If
        Try
            Dim csd As New cloudData(Me, sKey.Trim.ToLower)
            csd.sData = ""
            csd.hasBlob = "YES"
            csd.description = description
            csd.insertOrUpdate()
            Dim st As New storageTool(getAccount)
            st.upload(sKey.ToLower.Trim, sData)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    Public Function GetCloudDescriptionBlob(sKey As String, ByRef description As String) As String
        If authorizedAccess() = False Then
            Return "Access denied"
        End If
        ' Cleared before the lookup, so any failure past the access check leaves description
        ' empty.
        description = ""
        Try
            Dim reg As New cloudData(Me, sKey.Trim.ToLower)
            reg.getItem()
            If reg.Mensaje <> "Ok." Then
                Return reg.Mensaje
            End If
            description = reg.description
            Dim st As New storageTool(getAccount)
            ' The row must exist with "Ok." before the blob is read. A key that has a row but no
            ' blob fails in downloadString and returns "Error: " plus the message.
            Return st.downloadString(sKey.Trim.ToLower)
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    Public Function GetCloudBlob(sKey As String) As String
        If authorizedAccess() = False Then
            Return "Access denied"
        End If
        Try
            Dim reg As New cloudData(Me, sKey.Trim.ToLower)
            reg.getItem()
            If reg.Mensaje <> "Ok." Then
                Return reg.Mensaje
            End If
            Dim st As New storageTool(getAccount)
            Return st.downloadString(sKey.Trim.ToLower)
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' The two filters go unchanged to getItems. If access is denied, an empty list is returned
    ''' rather than Nothing.
    ''' </summary>
    Public Function GetListOfVariables(ByVal sFiltroInicio As String, sFiltroEnd As String) As List(Of cloudData)
        If Not authorizedAccess() Then
            MensajeError = "Access denied"
            Return New List(Of cloudData)
        End If
        Dim reg As New cloudData(Me, "")
        Return reg.getItems(Me, sFiltroInicio, sFiltroEnd)
    End Function
    Public Function GetListOfVariablesTxt(ByVal sFiltroInicio As String, sFiltroEnd As String) As String
        Dim sb As New System.Text.StringBuilder
        If Not authorizedAccess() Then
            MensajeError = "Access denied"
            Return "Access denied"
        End If
        Dim reg As New cloudData(Me, "")
        Dim rows As List(Of cloudData) = reg.getItems(Me, sFiltroInicio, sFiltroEnd)
        ' Produces one header line, then one line per entry with each value in single quotes. For
        ' example, key x, data 5 and no blob give 'x','5','NO'.
        sb.AppendLine("'Variable','Data','Tiene Blob'")
        For Each r As cloudData In rows
            sb.AppendLine("'" & r.RowKey & "','" & r.sData & "','" & r.hasBlob & "'")
        Next
        Return sb.ToString
    End Function

    Public Function DeleteVariable(sKey As String) As String
        If Not authorizedAccess() Then
            MensajeError = "Access denied"
            Return "Access denied"
        End If
        Try
            Dim reg As New cloudData(Me, sKey.Trim.ToLower)
            ' The row is read first so that hasBlob is known. After the row is deleted, the blob
            ' is removed only for entries saved as blobs, and then the storage delete's own result
            ' is returned.
            reg.getItem()
            If reg.Mensaje <> "Ok." Then
                Return reg.Mensaje
            End If
            reg.delete()
            If reg.hasBlob = "YES" Then
                Dim st As New storageTool(getAccount)
                Return st.delete(sKey.Trim.ToLower)
            End If
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Any value that Integer.Parse rejects, including Nothing, "" and "abc", gives 0. For example,
    ''' "12" gives 12.
    ''' </summary>
    Public Shared Function Val2(s As Object) As Integer
        Try
            Return Integer.Parse(s)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Deletes the license only if obtenerLicencia found it, and returns the lookup's message
    ''' either way.
    ''' </summary>
    Public Function deleteLicences(ByVal Key As String, code As String) As String
        Try
            If Key <> "YOUR_LICENCE_KEY" Then
                Return "Error key is necesary"
            End If
            Dim myin As New MyCopyLicences(getAccount, code, "")
            myin.obtenerLicencia()
            If myin.Mensaje = "Ok." Then
                myin.delete()
            End If
            Return myin.Mensaje
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    Public Function registerLicences(ByVal AppPath As String, ByVal Key As String, code As String, iddispositivo As String, name As String) As String
        Try
            If Key <> "YOUR_LICENCE_KEY" Then
                Return "Error key is necesary"
            End If
            ' The license row key is the device id and the code, each trimmed and upper-cased and
            ' joined by "-". For example, " ab1 " and "x9" give "AB1-X9".
            Dim myin As New licenciassolberix(getAccount, iddispositivo.Trim.ToUpper & "-" & code.Trim.ToUpper, name)
            myin.obtenerLicencia()
            If myin.Mensaje <> "Ok." Then
                ' A missing license is created with 250 "1" characters as its properties and then
                ' read back, so Licencia reflects the stored row.
                myin.myproperties = New String("1"c, 250)
                myin.insertOrUpdate()
                myin.obtenerLicencia()
            End If

            ' Registration succeeds only when Licencia is exactly "Ok.". Nothing is saved locally
            ' otherwise.
            If (If(myin.Licencia, "")) = "" Then
                Return "No licence found, use cydaro account to assign licence"
            End If
            If (If(myin.Licencia, "")) <> "Ok." Then
                Return "No licence found, use cydaro account to assign licence"
            End If
            ' The code and name become the machine identity written by salvaParametros. This
            ' happens only after the license check passes.
            m_machineId = code
            m_machineName = name
            salvaParametros(AppPath)
            Return myin.Licencia
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    ''' <summary>Saves the session parameters to AppPath/configuracion/galviren.xml, the file deleteParametersFile removes.</summary>
    Public Function salvaParametros(ByVal AppPath As String) As String
        Try
            Dim path As String = System.IO.Path.Combine(AppPath, "configuracion", "galviren.xml")
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            ' The file's root element is galviren, with six child elements: account, user, RFC,
            ' url, machine id and machine name.
            Dim x As New XElement("galviren", New XElement("cuenta", getAccount), New XElement("usuario", m_usuario), New XElement("rfc", m_rfc),
                                  New XElement("url", m_url), New XElement("machineId", m_machineId), New XElement("machineName", m_machineName))
            x.Save(path)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Requires an existing license row. It stores lastConexion in that row and returns its
    ''' properties.
    ''' </summary>
    Public Function reporteConexion(ByVal code As String, iddispositivo As String, ByVal lastConexion As String) As String
        Try
            Dim myin As New licenciassolberix(getAccount, iddispositivo.Trim.ToUpper & "-" & code.Trim.ToUpper, "")
            myin.obtenerLicencia()
            If myin.Mensaje <> "Ok." Then
                Return myin.Mensaje
            End If
            myin.ultimaConexion = lastConexion
            myin.insertOrUpdate()
            ' Padded to at least 250 characters so callers can read fixed positions. A Nothing
            ' value gives 250 spaces, and "11" gives "11" followed by 248 spaces.
            Return (If(myin.myproperties, "")).PadRight(250)
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns "No" when the ping gets no reply, and "Error: " with details when the ping itself
    ''' throws, for example when the name cannot be resolved.
    ''' </summary>
    Public Function checkInternet() As String
        Try
            If My.Computer.Network.Ping("google.com") Then
                Return "Ok."
            End If
            Return "No"
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function


End Class
