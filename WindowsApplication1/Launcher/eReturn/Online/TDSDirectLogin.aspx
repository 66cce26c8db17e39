<%@ Page Language="C#" AutoEventWireup="true" Inherits="TDSDirectLogin, Pages.DirectLogin" %>
<html>
<head id="Head1" runat="server"><title>TRACES Direct Login</title>
<script type="text/javascript">function Init(t) { document.getElementById('btnLoad').click(); }</script>
</head>
<body>
<form id="form1" runat="server">
<asp:Button ID="btnLoad" runat="server" Text="Go" OnClick="btnLoad_Click" style="display:none" />
<span id="spnInfo" runat="server"></span>
<div id="dvResult" runat="server"></div>
</form>
</body>
</html>
