<%@ Page Language="VB" %>
<html><body>You do not hold the security administrator role that this page needs.</body></html>
