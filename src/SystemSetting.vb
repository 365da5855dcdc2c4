Namespace Passwordstate
    Public Class SystemSetting

        Public Shared Function QueryGatewayURL(ByVal SiteID As String) As String
            ' Rows(0) throws when no row has this SiteID, and a NULL GatewayURL becomes an empty
            ' string through DBNull.ToString.
            Return Common.QueryDatabase("SELECT GatewayURL FROM SystemSettings WHERE SiteID = @p0", SiteID).Rows(0)("GatewayURL").ToString
        End Function

    End Class
End Namespace
