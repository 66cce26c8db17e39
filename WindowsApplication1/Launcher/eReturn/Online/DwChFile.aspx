<%@ Page Language="C#" AutoEventWireup="true" Inherits="DwChFile, Pages.Nsdl" %>
<html>
<head id="Head1" runat="server"><title>Challan File Download</title>
<script type="text/javascript">
function Init() { document.getElementById('btnLoad').click(); }
// The wait leaves time to read the saved file's path.
function CloseWin() { setTimeout(function () { window.close(); }, 5000); }
</script>
</head>
<body>
<form id="form1" runat="server">
<asp:HiddenField ID="hdnA1" runat="server" />
<asp:HiddenField ID="hdnA2" runat="server" />
<asp:HiddenField ID="hdnA3" runat="server" />
<asp:Button ID="btnLoad" runat="server" Text="Load" OnClick="btnLoad_Click" style="display:none" />
<span id="spnInfo" runat="server"></span>
<div id="dvResult" runat="server"></div>
</form>
</body>
</html>
