<%@ Page Language="C#" AutoEventWireup="true" Inherits="MDATracesLogin, Pages.Login" %>
<html>
<head id="Head1" runat="server"><title>TRACES Login</title>
<script type="text/javascript">
function Init() { document.getElementById('btnLoad').click(); }
function Login() { document.getElementById('hdn1').value = document.getElementById('txtCaptcha').value; Init(); }
function NewCaptcha() { document.getElementById('hdn1').value = '2'; document.getElementById('hdnUrl').value = 'r=' + Math.random(); Init(); }
</script>
</head>
<body>
<form id="form1" runat="server">
<asp:HiddenField ID="hdnU" runat="server" />
<asp:HiddenField ID="hdnP" runat="server" />
<asp:HiddenField ID="hdnT" runat="server" />
<asp:HiddenField ID="hdnPview" runat="server" />
<asp:HiddenField ID="hdn1" runat="server" />
<asp:HiddenField ID="hdnUrl" runat="server" />
<asp:Button ID="btnLoad" runat="server" Text="Go" OnClick="btnLoad_Click" style="display:none" />
<span id="spnInfo" runat="server"></span>
<asp:Panel ID="Panel1" runat="server">
<img id="captchaImg" runat="server" src="../CapchaIM/tt.png" alt="captcha" />
<input type="button" value="New captcha" onclick="NewCaptcha();" /><br />
Captcha: <input type="text" id="txtCaptcha" /> <input type="button" value="Login" onclick="Login();" />
</asp:Panel>
<div id="dvResult" runat="server"></div>
</form>
</body>
</html>
