<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.CodeInfo_Add" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Servers</title>
  <script type="text/javascript">
    // The IVR servers from axCodeInfo_Add; a server link (?ip=) fills the form (q). Save adds (i) or updates (u, the row
    // found by its previous address hd_preip); Delete asks first whether the server records calls (h), then deletes (d).

    // the list answer (a grid or <div class="noList">), one server as JSON, or an error message
    function takeAnswer(text) {
      if (/^\s*</.test(text)) { gEi('dvList').innerHTML = text; showMsg(''); return true; }
      if (/^\s*\{/.test(text)) { fillForm(JSON.parse(text)); showMsg(''); return true; }
      showMsg(text);
      return false;
    }

    function getInf(a) {
      axRequest('axCodeInfo_Add.aspx', 'tp=q&' + a.search.substring(1), takeAnswer);
      return false;
    }

    function fillForm(r) {
      if (!r.ip) return;
      gEi('edt_name').value = r.name; gEi('edt_ip').value = r.ip; gEi('hd_preip').value = r.preip;
      gEi('chk_use').checked = r.use == 'Y';
    }

    function cNew() {
      gEi('edt_name').value = ''; gEi('edt_ip').value = ''; gEi('hd_preip').value = ''; gEi('chk_use').checked = true;
    }

    function cSave() {
      if (gEi('edt_name').value == '' || gEi('edt_ip').value == '') { alert(NOT_ENTER_EF); return; }
      var isNew = gEi('hd_preip').value == '';
      var p = 'tp=' + (isNew ? 'i' : 'u') + '&name=' + enc('edt_name') + '&ip=' + enc('edt_ip') + '&preip=' + enc('hd_preip') +
        '&use=' + (gEi('chk_use').checked ? 'Y' : 'N');
      axRequest('axCodeInfo_Add.aspx', p, function (text) { if (takeAnswer(text) && isNew) cNew(); });
    }

    function cRemove() {
      var ip = gEi('hd_preip').value;
      if (!ip || !confirm(DEL_CONFIRM)) return;
      axRequest('axCodeInfo_Add.aspx', 'tp=h&ip=' + encodeURIComponent(ip), function (text) {
        if (text != 'SUCC') { showMsg(text); return; }
        axRequest('axCodeInfo_Add.aspx', 'tp=d&ip=' + encodeURIComponent(ip), function (text) { if (takeAnswer(text)) cNew(); });
      });
    }

    window.onload = function () { axRequest('axCodeInfo_Add.aspx', '', takeAnswer); };
  </script>
</head>
<body>
  <form id="frmServer" runat="server">
    <table>
      <tr>
        <td valign="top"><h4><asp:Label ID="ltl_title" runat="server" Text="IVR Servers" /></h4><div id="dvList"></div></td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server">Server</span> <asp:Literal ID="ltl_type" runat="server" Text="(IVR)" /></h4>
          <table>
            <tr><td><asp:Literal ID="ltl_sysname" runat="server" /></td><td><asp:TextBox ID="edt_name" runat="server" MaxLength="100" /></td></tr>
            <tr><td>Server IP or DNS Name</td><td><asp:TextBox ID="edt_ip" runat="server" MaxLength="100" /><input type="hidden" id="hd_preip" runat="server" /></td></tr>
            <tr><td><asp:Literal ID="ltl_usechk" runat="server" /></td><td><asp:CheckBox ID="chk_use" runat="server" Checked="true" /></td></tr>
          </table>
          <input type="button" value="New" onclick="cNew();" />
          <asp:Button ID="Btn_Save" runat="server" />
          <asp:Button ID="Btn_Delete" runat="server" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
