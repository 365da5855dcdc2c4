<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="playrecording.aspx.vb" Inherits="admin_remotesessions_playrecording" ViewStateEncryptionMode="Always" %>

<!DOCTYPE html>

<html>
<head id="Head1" runat="server">

    <meta http-equiv="X-UA-Compatible" content="IE=edge,chrome=1" />
    <meta name="viewport" content="width = device-width, initial-scale = 1.0, user-scalable = yes, minimum-scale = 0.1, maximum-scale = 8" />
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />

    <script type="text/javascript">
     
           
        (function (p, l, a, y, w, e) {

            // Load guacamole JavaScript

            var script = p.createElement(a);
            script.src = y;

            var link = p.createElement(l);
            link.rel = 'stylesheet';
            link.href = w;

            var firstLink = p.getElementsByTagName(l)[0];

            firstLink.parentNode.insertBefore(script, firstLink);
            firstLink.parentNode.insertBefore(link, firstLink);

            e = script;
        })(document, 'link', 'script',
 
        document.URL + "js/guacamole.js",
        document.URL + "styles/guacamole.css"
        , window.gplr = window.gplr || {});

        function PopulateFields() {

            var FileName = document.getElementById('<%=FileNameField.ClientID %>').value;
            var RemoteConnectionType = document.getElementById('<%=RemoteConnectionTypeField.ClientID %>').value;

            var GatewayURL = '<% =Session("GatewayURL") %>';

	        window.parent.PlayRecording(FileName, RemoteConnectionType, GatewayURL);
      }
            

    </script>

    <title></title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>  

</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600">
        </telerik:RadScriptManager>
        <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" ApplyStyleSheetSkin="true" AsyncPostBackTimeout="3600">
        </telerik:RadAjaxManager>
                      
        <asp:HiddenField ID="FileNameField" runat="server" Value="" />
        <asp:HiddenField ID="RemoteConnectionTypeField" runat="server" Value="" />
    </form>
</body>
</html>
