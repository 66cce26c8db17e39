<%@ Page Language="C#" AutoEventWireup="true" Inherits="_Default, Pages.ProfileUpdate" %>
<html>
<head id="Head1" runat="server"><title>TRACES</title>
<script type="text/javascript">function Init(t) { document.getElementById('btnLoad').click(); }</script>
</head>
<body>
<form id="form1" runat="server">
<asp:Button ID="btnlogin" runat="server" Text="login" OnClick="btnlogin_Click" /><br />
<asp:Button ID="btnConso" runat="server" Text="Conso" OnClick="btnConso_Click" /><br />
<asp:Button ID="btnJustReq" runat="server" Text="JustReq" OnClick="btnJustReq_Click" /><br />
<asp:Button ID="btnDeductorReg" runat="server" Text="DeductorReg" OnClick="btnDeductorReg_Click" /><br />
<asp:Button ID="btnDownloads" runat="server" Text="Downloads" OnClick="btnDownloads_Click" /><br />
<asp:Button ID="btnReq16A" runat="server" Text="Req16A" OnClick="btnReq16A_Click" /><br />
</form>
</body>
</html>
