Imports MySqlConnector

Namespace Passwordstate
    ''' <summary>
    ''' Session setup, page styling and parameterized MySQL access are kept here, and the other
    ''' classes call QueryDatabase.
    ''' </summary>
    Public Class Common

        ' A new or timed-out session is signed in as the user whom the web server authenticated.
        Public Shared Sub QuerySessionStatus(ByVal Path As String)
            Dim Context As HttpContext = HttpContext.Current
            ' The session is filled only when UserID is missing, so the page title and recording
            ' folder are read from configuration once per session.
            If Context.Session("UserID") Is Nothing Then
                ' Every query later reads UserID back from the session, so this is the identity
                ' they check.
                Context.Session("UserID") = Context.Request.ServerVariables("REMOTE_USER")
                Context.Session("PageTitle") = ConfigurationManager.AppSettings("PageTitle")
                Context.Session("RecordingFolder") = ConfigurationManager.AppSettings("RecordingFolder")
            End If
        End Sub

        Public Shared Function ReturnCSSStyling() As String
            ' A missing CSSStyling setting concatenates as an empty string, giving an empty style
            ' element.
            Return "<style type=""text/css"">" & ConfigurationManager.AppSettings("CSSStyling") & "</style>"
        End Function

        ' Values are the parameters @p0, @p1, ...
        Friend Shared Function QueryDatabase(ByVal SQL As String, ByVal ParamArray Values() As Object) As DataTable
            Dim dt As New DataTable
            Using Connection As New MySqlConnection(ConfigurationManager.ConnectionStrings("Database").ConnectionString), Command As New MySqlCommand(SQL, Connection)
                ' Parameters are named by position, so QueryDatabase(sql, a, b) binds a to @p0 and
                ' b to @p1, and a call with no values adds none.
                For i As Integer = 0 To Values.Length - 1
                    Command.Parameters.AddWithValue("@p" & i, Values(i))
                Next
                ' The connection opens only after all parameters are attached, and the Using block
                ' closes the connection and the command even if the reader throws.
                Connection.Open()
                ' Load reads every row before the connection is disposed, so the returned table
                ' stays usable, and an unmatched query yields zero rows rather than Nothing.
                dt.Load(Command.ExecuteReader())
            End Using
            Return dt
        End Function

    End Class
End Namespace
