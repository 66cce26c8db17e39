<%@ Page Language="C#" AutoEventWireup="true" Inherits="DownAll, Pages.Traces" %>
<html>
<head id="Head1" runat="server"><title>TRACES Downloads</title>
<script type="text/javascript">
// The logins' Dtype codes, and the type each has in the portal's list.
var types = { 'CFAA': 'Conso', 'JFD': 'Just', '16AFD': '16A', '16FD': '16' };
function IsOfType(r, t) { return t == 'ALL' || r.type == (types[t] || t); }
function Init(t) { ListRequests(function (r) { return IsOfType(r, t); }); }
// SpDown$year$quarter$forms$type, as in SpDown$2012-13$Q3$26Q/ 27Q$16A
function FastLoad(spDown) {
    var parts = spDown.replace(/ /g, '').split('$');
    ListRequests(function (r) { return r.finYr == parts[1] && r.qrtr == parts[2] && parts[3].split('/').indexOf(r.frmType) >= 0 && IsOfType(r, parts[4]); });
}
function ListRequests(fits) {
    var info = document.getElementById('spnInfo'), result = document.getElementById('dvResult');
    fetch('DownAll.aspx?action=view').then(function (reply) { return reply.json(); }).then(function (list) {
        if (list.Error) { info.textContent = list.Error; return; }
        var rows = list.rows.filter(fits);
        info.textContent = rows.length ? '' : 'No requests found';
        rows.forEach(function (r) {
            var button = document.createElement('input');
            button.type = 'button';
            button.value = [r.reqNo, r.finYr, r.qrtr, r.frmType, r.type].join(' ');
            button.onclick = function () { document.getElementById('HDNReqId').value = r.reqNo; document.getElementById('btnLoad').click(); };
            result.append(button, document.createElement('br'));
        });
    }).catch(function () { info.textContent = 'Error Occured While Resolving Url'; });
}
</script>
</head>
<body>
<form id="form1" runat="server">
<asp:HiddenField ID="HDNReqId" runat="server" />
<span id="spnInfo" runat="server"></span>
<div id="dvResult" runat="server"></div>
<asp:Button ID="btnLoad" runat="server" Text="Load" OnClick="btnLoad_Click" style="display:none" />
</form>
</body>
</html>
