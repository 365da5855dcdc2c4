' On first load, the page checks session status, applies styling and a title, and redirects users
' without the "PS Remote Sessions" security admin role. It then looks up the recording named by
' the SessionRecordingID query string. It stores the site's gateway URL in session and writes the
' file name and connection type into hidden fields for client script. An empty lookup leads to a
' not-found page.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Security.AntiXss
Imports Passwordstate

Public Class admin_remotesessions_playrecording
    Inherits System.Web.UI.Page

    Protected WithEvents litHead As System.Web.UI.WebControls.Literal
    Protected WithEvents Head1 As System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents RadScriptManager1 As Telerik.Web.UI.RadScriptManager
    Protected WithEvents RadAjaxManager1 As Telerik.Web.UI.RadAjaxManager
    Protected WithEvents FileNameField As System.Web.UI.WebControls.HiddenField
    Protected WithEvents RemoteConnectionTypeField As System.Web.UI.WebControls.HiddenField
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Checks and lookup run only on the first request; on postback the hidden fields keep
        ' their posted values.
        If Page.IsPostBack = False Then
            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()
            Page.Title = HttpUtility.HtmlEncode(Session("PageTitle"))

            ' The True argument ends the response, so PlayRecording never runs for a user outside
            ' the role.
            If SecurityAdmin.QueryIfSecurityAdminRole("PS Remote Sessions") = False Then Response.Redirect("/error/nonsecurityadmin.aspx", True)

            PlayRecording()

        End If
    End Sub


    Public Sub PlayRecording()
        Dim FileName As String = ""
        Dim FolderBasePath As String
        Dim SessionFolder As String

        Dim dt As DataTable = SessionRecording.QuerySessionRecordings(Request.QueryString("SessionRecordingID"))
        If dt.Rows.Count = 0 Then
            HttpContext.Current.Session("FunctionCall") = "Page = " & Page.Request.Url.AbsolutePath & ", Method = " & System.Reflection.MethodBase.GetCurrentMethod().Name
            ' False lets execution continue, so the table is still disposed below.
            Response.Redirect("/error/recordnotfound.aspx", False)
        Else
            ' If several rows return, each pass overwrites the session gateway URL and hidden
            ' fields, leaving the last row's values.
            For Each dr As DataRow In dt.Rows
                FileName = dr("FileName").ToString
                Dim RemoteConnectionType As String = dr("RemoteConnectionType").ToString

                Dim GatewayURL As String = SystemSetting.QueryGatewayURL(dr("SiteID").ToString)
                Session("GatewayURL") = GatewayURL

                SessionFolder = Session("RecordingFolder")
                FolderBasePath = Server.MapPath("~")

                ' A drive-rooted value such as "D:\Recordings\" is kept as given; anything else is
                ' placed under hosts\gateway in the site root.
                If SessionFolder.Contains(":\") = True Then
                    ' Do nothing
                Else
                    ' Relative folder under the site root
                    SessionFolder = FolderBasePath & "hosts\gateway\" & SessionFolder
                End If

                Dim RecordingFolder As String = SessionFolder & FileName

                RecordingFolder = RecordingFolder.Replace("/", "\")

                ' Store the values in hidden fields for the JS function PopulateFields();
                FileNameField.Value = FileName
                RemoteConnectionTypeField.Value = RemoteConnectionType
            Next
        End If

        dt.Dispose()
    End Sub

End Class
