<%@ Page Language="VB" %>
<html><body>The record was not found. <%= HttpUtility.HtmlEncode(Session("FunctionCall")) %></body></html>
