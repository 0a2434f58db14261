Imports System
Imports System.IdentityModel.Tokens.Jwt
Imports Microsoft.IdentityModel.Clients.ActiveDirectory
Imports Microsoft.Azure.ActiveDirectory.GraphClient
Imports Microsoft.Azure.ActiveDirectory.GraphClient.Extensions


''' <summary>
''' Signs a user in interactively against Azure AD through ADAL, reads the user name from the
''' returned JWT access token, and builds a Graph client to list the user's groups.
''' ActiveDirectoryLogin is the entry point. It blocks on Authorize, which runs GetToken on the
''' thread pool, then scans the token claims, creates activeDirectoryClient and fills grupos through
''' gruposDeUsuario, which calls GroupDetails once per group id. gruposDeUsuario and GroupDetails
''' dereference activeDirectoryClient, so they only work after ActiveDirectoryLogin has set it.
''' Failures in the login path come back as a string starting with "Error: " rather than as an
''' exception.
''' </summary>
Public Class AdLogin
    Public activeDirectoryClient As ActiveDirectoryClient
    Private m_platformParameters As IPlatformParameters
    Public autority As String = ""
    Public resource As String = ""
    Public ClientID As String = ""
    Public RedirectUri As String = ""
    Public GraphUrl As String = ""
    Public Sub New(autority As String, resource As String, clientID As String, RedirectUri As String, GraphUrl As String)
        Me.autority = autority
        Me.resource = resource
        Me.resource = resource
        Me.ClientID = clientID
        Me.RedirectUri = RedirectUri
        Me.GraphUrl = GraphUrl
    End Sub
    Public Property platformParameters As IPlatformParameters
        Get
            Return m_platformParameters
        End Get
        Set(value As IPlatformParameters)
            m_platformParameters = value
        End Set
    End Property

    Public Function Authorize() As Task(Of String)
        ' Task.Run puts GetToken and its blocking .Result on a thread-pool thread, so the caller's
        ' thread only waits on the outer task.
        Return Task.Run(Function()
                            Dim Result As Task(Of String) = GetToken(Me.autority, Me.resource, Me.ClientID, Me.RedirectUri)
                            Return Result.Result
                        End Function)

    End Function
    Public Function ActiveDirectoryLogin() As String
        Try
            Dim tokenString As Task(Of String) = Authorize()
            tokenString.Wait()
            Dim handler As JwtSecurityTokenHandler = New JwtSecurityTokenHandler()
            Dim outToken As JwtSecurityToken = handler.ReadJwtToken(tokenString.Result)
            Dim UserName As String = ""
            ' Every claim is checked, so if several are named unique_name the last one wins; if
            ' none is present the empty string is returned.
            For Each claim In outToken.Claims
                If (claim.Type = "unique_name") Then
                    UserName = claim.Value
                End If
            Next
            ' The token factory returns the same completed task each time, so every Graph request
            ' reuses this one access token.
            activeDirectoryClient = New ActiveDirectoryClient(New Uri(Me.GraphUrl), Function() tokenString)
            grupos = gruposDeUsuario()
            Return UserName
        Catch ex As Exception
            ' A caller has to test for the "Error: " prefix to tell a failure from a user name,
            ' because both come back as a string.
            Return "Error: " + ex.ToString()
        End Try
    End Function

    ''' <summary>
    ''' Filled after login as "id,DisplayName;" per group, for example "a1,Ventas;b2,Admin;".
    ''' </summary>
    Public grupos As String = ""
    Public Function gruposDeUsuario() As String
        ' Passing False requests all groups the user belongs to, not only security-enabled ones.
        ' The results are group object ids.
        Dim memberGroups As Task(Of IEnumerable(Of String)) = activeDirectoryClient.Me.GetMemberGroupsAsync(False)
        memberGroups.Wait()
        Dim lista As String = ""
        For Each idGrupo As String In memberGroups.Result
            Dim group = GroupDetails(idGrupo)
            ' The + operators bind before &, so a group that was not found adds "id,;" because its
            ' DisplayName is empty.
            lista &= idGrupo & "," + group.DisplayName + ";"
        Next
        Return lista
    End Function

    Public Function GroupDetails(idgrupo As String) As Group
        Dim grupo As Group = New Group()
        Dim GetGroupResults As List(Of IGroup) = Nothing
        Try
            ' Only the first page of the ObjectId-filtered result is read. A query exception is
            ' logged and then handled the same way as no match.
            GetGroupResults = activeDirectoryClient.Groups.Where(Function(group) group.ObjectId = idgrupo).ExecuteAsync().Result.CurrentPage.ToList()
        Catch exception As Exception
            Console.WriteLine(vbLf & "Error getting Group {0} {1}", exception.Message, If(exception.InnerException Is Nothing, "", exception.InnerException.Message))
        End Try
        If (GetGroupResults IsNot Nothing AndAlso GetGroupResults.Count > 0) Then
            Return TryCast(GetGroupResults.First(), Group)
        Else
            Console.WriteLine("Group Not Found")
            ' Returns an empty Group instead of Nothing, so callers can read DisplayName without a
            ' null check.
            Return grupo
        End If
    End Function


#Region "Metodos Internos"
    Public Async Function GetToken(authority As String, resource As String, ClientID As String, RedirectUri As String) As Task(Of String)
        Dim authContext As New AuthenticationContext(authority)
        ' PromptBehavior.Always shows the sign-in dialog on every call and ignores any cached
        ' token.
        Me.platformParameters = New PlatformParameters(PromptBehavior.Always)
        Dim authResult As AuthenticationResult = Await authContext.AcquireTokenAsync(resource, ClientID, New Uri(RedirectUri), Me.platformParameters)
        If (authResult Is Nothing) Then
            Throw New InvalidOperationException("Failed to obtain the JWT token")
        End If
        Return authResult.AccessToken
    End Function
#End Region

End Class
