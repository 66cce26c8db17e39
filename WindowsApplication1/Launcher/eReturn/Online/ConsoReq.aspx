<%@ Page Language="C#" AutoEventWireup="true" Inherits="ConsoReq, Pages.Requests" %>
<html>
<head id="Head1" runat="server"><title>Consolidated File Request</title>
<script type="text/javascript">function Init(t) { document.getElementById('btnLoad').click(); }</script>
</head>
<body>
<form id="form1" runat="server">
<span id="spnInfo" runat="server"></span>
<div id="dvResult" runat="server"></div>
<asp:Button ID="btnLoad" runat="server" Text="Load" OnClick="btnLoad_Click" /><br />
</form>
</body>
</html>
