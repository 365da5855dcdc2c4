Namespace Passwordstate
    Public Class SessionRecording

        Public Shared Function QuerySessionRecordings(ByVal SessionRecordingID As String) As DataTable
            ' An unknown ID returns an empty table, not an error, so callers must check Rows.Count
            ' before reading columns.
            Return Common.QueryDatabase("SELECT FileName, RemoteConnectionType, SiteID FROM SessionRecordings WHERE SessionRecordingID = @p0", SessionRecordingID)
        End Function

    End Class
End Namespace
