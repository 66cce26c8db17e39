<%@ Page Language="C#" AutoEventWireup="true" Inherits="ItaxMainLogin, Pages.EFiling" %>
<html>
<head id="Head1" runat="server"><title>e-Filing Login</title>
<script type="text/javascript">
function Init(n) { document.getElementById('hdnAttempt').value = n; document.getElementById('btnLoad').click(); }
function Login() { document.getElementById('hdn1').value = document.getElementById('txtCaptcha').value; Init(1); }
function NewCaptcha() { document.getElementById('hdn1').value = '2'; Init(1); }
</script>
</head>
<body>
<form id="form1" runat="server">
<asp:HiddenField ID="hdnTType" runat="server" />
<asp:HiddenField ID="hdnAttempt" runat="server" Value="1" />
<asp:HiddenField ID="hdnMsg1" runat="server" />
<asp:HiddenField ID="hdn1" runat="server" />
<asp:Button ID="btnLoad" runat="server" Text="Go" OnClick="btnLoad_Click" style="display:none" />
<span id="spnInfo" runat="server"></span>
<asp:Panel ID="Panel1" runat="server">
<asp:Label ID="lblS_MSG" runat="server" /><br />
<img src="IMG/tt.png" alt="captcha" />
<input type="button" value="New captcha" onclick="NewCaptcha();" /><br />
Captcha: <input type="text" id="txtCaptcha" /> <input type="button" value="Login" onclick="Login();" />
</asp:Panel>
<div id="dvResult" runat="server"></div>
</form>
</body>
</html>
