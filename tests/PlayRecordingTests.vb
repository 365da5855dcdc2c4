Imports System.Net.Http
Imports Xunit

' Runs against the site that ./start serves, signed in as the sample's users.
Public Class PlayRecordingTests

    ''' <summary>
    ''' Uses the user name as the password too, so "admin" is sent as Basic "admin:admin", and
    ''' returns the body only for a 2xx response.
    ''' </summary>
    Private Shared Function Fetch(ByVal User As String, ByVal Path As String) As String
        ' Automatic redirects are off so that the single manual follow below resends the
        ' Authorization header.
        Dim Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
        Client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Basic", Convert.ToBase64String(Text.Encoding.ASCII.GetBytes(User & ":" & User)))
        Dim Response As HttpResponseMessage = Client.GetAsync("http://127.0.0.1:8080" & Path).Result
        ' Mono drops the credentials on a redirect, so it is followed here.
        If Response.Headers.Location IsNot Nothing Then Response = Client.GetAsync(New Uri(Response.RequestMessage.RequestUri, Response.Headers.Location)).Result
        ' Only one redirect is followed, and a second 3xx would fail here because
        ' EnsureSuccessStatusCode accepts only 2xx.
        Return Response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub AdministratorGetsTheRecordingForThePlayer()
        Dim Html As String = Fetch("admin", "/playrecording.aspx?SessionRecordingID=2")
        Assert.Contains("Session Recordings", Html)
        Assert.Contains("<style type=""text/css"">body", Html)
        ' These assertions need the sample recording 2 row: its FileName and RemoteConnectionType
        ' go into form fields, and its site's gateway URL goes into the script.
        Assert.Contains("id=""FileNameField"" name=""FileNameField"" value=""ssh-session-2.guac""", Html)
        Assert.Contains("name=""RemoteConnectionTypeField"" value=""SSH""", Html)
        Assert.Contains("var GatewayURL = 'https://localhost:7273/';", Html)
    End Sub

    <Fact>
    Public Sub UserWithoutTheRoleIsSentAway()
        ' The refusal must arrive as a successful page containing the message, because Fetch fails
        ' on any other status.
        Assert.Contains("You do not hold the security administrator role", Fetch("guest", "/playrecording.aspx?SessionRecordingID=1"))
    End Sub

    <Fact>
    Public Sub UnknownRecordingIsNotFound()
        ' Recording 99 has no row, and the page is expected to report the failing page and method
        ' in a successful response.
        Assert.Contains("Page = /playrecording.aspx, Method = PlayRecording", Fetch("admin", "/playrecording.aspx?SessionRecordingID=99"))
    End Sub

End Class
