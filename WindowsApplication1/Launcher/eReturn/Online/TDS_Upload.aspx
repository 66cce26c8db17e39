<%@ Page Language="C#" AutoEventWireup="true" Inherits="TDS_Upload, Pages.EFiling" %>
<html>
<head id="Head1" runat="server"><title>TDS Return Upload</title>
<script type="text/javascript">function disableBackButton1() { window.history.forward(); }</script>
</head>
<body>
<form id="form1" runat="server">
<asp:HiddenField ID="hdn_captchaCode" runat="server" />
<asp:HiddenField ID="hdnTan" runat="server" />
<asp:HiddenField ID="hdnAY" runat="server" />
<asp:HiddenField ID="hdnCode" runat="server" />
<asp:HiddenField ID="hdnFType" runat="server" />
<asp:HiddenField ID="hdnQtr" runat="server" />
<asp:HiddenField ID="hdnDscPan" runat="server" />
<asp:HiddenField ID="hdnFrmEVC" runat="server" />
<input type="hidden" id="hdnFPath" runat="server" />
<input type="hidden" id="hdnSig" runat="server" />
<input type="hidden" id="hdnEncKey" runat="server" />
<input type="hidden" id="hdnCerChain" runat="server" />
<asp:Button ID="btnLoad" runat="server" Text="Load" style="display:none" />
<span id="spnInfo" runat="server"></span>
<div id="dvMain" runat="server">
<div id="dvDSC_Usb" runat="server"></div>
<asp:Button ID="btnSubmit" runat="server" Text="Upload" OnClick="btnSubmit_Click" />
</div>
<div id="dvResult" runat="server"></div>
</form>
</body>
</html>
