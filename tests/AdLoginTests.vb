Imports Xunit

''' <summary>
''' 006's Azure AD login (AdLogin). The sign-in service and its interactive dialog are not rebuilt
''' here, so the login stops at the token request; the Graph calls behind it go through the
''' GraphClient stand-in to the Graph address the caller gives.
''' </summary>
Public Class AdLoginTests

    <Fact>
    Public Sub ElLoginSeDetieneAlPedirElTokenYLosGruposPidenGraph()
        Dim ad As New SolbeTra.AdLogin("https://localhost:1/contoso.onmicrosoft.com", "https://graph.windows.net", Guid.NewGuid().ToString(), "urn:ietf:wg:oauth:2.0:oob", "http://localhost:1/contoso.onmicrosoft.com")
        ' ADAL looks the authority up before its dialog; offline that fails, and no Graph client is made.
        Assert.StartsWith("Error: System.AggregateException", ad.ActiveDirectoryLogin())
        Assert.Null(ad.activeDirectoryClient)
        ' With a token, a group is looked up in Graph; a Graph that does not answer gives an empty group.
        ad.activeDirectoryClient = New Microsoft.Azure.ActiveDirectory.GraphClient.ActiveDirectoryClient(New Uri(ad.GraphUrl), Function() Task.FromResult("token"))
        Assert.Null(ad.GroupDetails("g1").DisplayName)
    End Sub

End Class
