<%@ Page Language="C#" AutoEventWireup="false" Inherits="Req16A, Pages.Form16A" %>
<html>
<head id="Head1" runat="server"><title>Form 16A Request</title>
<script type="text/javascript">function Init(t) { document.getElementById('btnLoad').click(); }</script>
</head>
<body>
<form id="form1" runat="server">
<asp:Button ID="btnLoad" runat="server" Text="Go" style="display:none" />
<span id="spnInfo" runat="server"></span>
<div id="dvResult" runat="server"></div>
</form>
</body>
</html>
