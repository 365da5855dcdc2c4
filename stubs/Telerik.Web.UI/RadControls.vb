' Stand-in for the commercial Telerik.Web.UI library, which no registry serves: the two controls that playrecording.aspx uses.
Public Class RadScriptManager
    Inherits System.Web.UI.ScriptManager
End Class

Public Class RadAjaxManager
    Inherits System.Web.UI.Control

    Public Shadows Property ApplyStyleSheetSkin As Boolean
    Public Property AsyncPostBackTimeout As Integer
End Class
