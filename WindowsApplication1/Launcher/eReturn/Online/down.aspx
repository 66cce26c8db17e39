<%@ Page Language="C#" AutoEventWireup="true" Inherits="down, Pages.Nsdl" %>
<html>
<head id="Head1" runat="server"><title>Form 16 Download</title></head>
<body>
<form id="form1" runat="server">
<div id="dvResult" runat="server"></div>
</form>
</body>
</html>
