<%@ Page Language="C#" AutoEventWireup="true" Inherits="ProUpdate, Pages.ProfileUpdate" %>
<html>
<head id="Head1" runat="server"><title>Profile Update</title>
<script type="text/javascript">function Init(t) { document.getElementById('btnLoad').click(); }</script>
</head>
<body>
<form id="form1" runat="server">
<asp:HiddenField ID="hdnUsrId" runat="server" />
<asp:HiddenField ID="hdnPan" runat="server" />
<asp:HiddenField ID="hdnDOB" runat="server" />
<asp:HiddenField ID="hdnDesig" runat="server" />
<asp:HiddenField ID="hdnMob" runat="server" />
<asp:HiddenField ID="hdnEmail" runat="server" />
<span id="spnInfo" runat="server"></span>
<div id="dvResult" runat="server"></div>
<asp:Button ID="btnLoad" runat="server" Text="Load" OnClick="btnLoad_Click" /><br />
</form>
</body>
</html>
