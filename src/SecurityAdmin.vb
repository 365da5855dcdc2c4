Namespace Passwordstate
    Public Class SecurityAdmin

        Public Shared Function QueryIfSecurityAdminRole(ByVal Role As String) As Boolean
            ' True when at least one row matches both the session's UserID and Role, so
            ' QuerySessionStatus must already have set UserID.
            Return Common.QueryDatabase("SELECT UserID FROM SecurityAdminRoles WHERE UserID = @p0 AND Role = @p1", HttpContext.Current.Session("UserID"), Role).Rows.Count > 0
        End Function

    End Class
End Namespace
