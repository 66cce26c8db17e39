<%@ Page Language="C#" AutoEventWireup="true" Inherits="TanLogin, Pages.Nsdl" %>
<html>
<head id="Head1" runat="server"><title>TAN Login</title></head>
<body>
<form id="form1" runat="server">
<span id="spnInfo" runat="server"></span>
<div id="dvResult" runat="server"></div>
</form>
</body>
</html>
