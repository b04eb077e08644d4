<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.Manager_Info" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Supervisors</title>
  <script type="text/javascript">
    // The two account lists (stp=c: call centre managers, w: wallboard monitors) come from axManager_Info
    // (tp=s); an ID link fills the form (q); Save adds (i) or updates (u), Delete (d), Reset (p).
    var curType = 'c', curList = null, isNew = true;

    function takeAnswer(text) {
      if (/^\s*</.test(text)) { if (curList) curList.innerHTML = text; showMsg(''); return true; }
      if (/^\s*\{/.test(text)) { fillForm(JSON.parse(text)); showMsg(''); return true; }
      showMsg(text);
      return false;
    }

    function selType(a) {
      curType = /stp=(\w)/.exec(a.search)[1];
      curList = a.nextSibling;
      cNew();
      axRequest('axManager_Info.aspx', 'tp=s&stp=' + curType, takeAnswer);
      return false;
    }

    function getInf(a) {
      axRequest('axManager_Info.aspx', 'tp=q&' + a.search.substring(1), takeAnswer);
      return false;
    }

    function fillForm(r) {
      if (!r.id) return;
      isNew = false;
      gEi('tb_id').value = r.id; gEi('tb_id').readOnly = true;
      gEi('tb_name').value = r.name; gEi('tb_desc').value = r.desc;
      gEi('chk_use').checked = r.use == 'Y';
      gEi('chk_adel').checked = r.adel == 'Y'; gEi('chk_cdel').checked = r.cdel == 'Y';
      if (r.lvl != '*') gEi('ddl_lvl').value = r.lvl;
      gEi('tb_psw').value = ''; gEi('tb_repass').value = ''; gEi('hd_chg').value = '';
    }

    function cNew() {
      isNew = true;
      gEi('tb_id').value = ''; gEi('tb_id').readOnly = false;
      gEi('tb_name').value = ''; gEi('tb_desc').value = '';
      gEi('tb_psw').value = ''; gEi('tb_repass').value = ''; gEi('hd_chg').value = '';
      gEi('chk_use').checked = true; gEi('chk_adel').checked = false; gEi('chk_cdel').checked = false;
    }

    function cSave() {
      if (gEi('tb_id').value == '' || gEi('tb_name').value == '') { alert(NOT_ENTER_EF); return; }
      if (gEi('tb_psw').value != gEi('tb_repass').value) { alert(NOT_EQL_PW); return; }
      var p = 'tp=' + (isNew ? 'i' : 'u') + '&stp=' + curType + '&id=' + enc('tb_id') +
        '&name=' + enc('tb_name') + '&desc=' + enc('tb_desc') +
        '&use=' + (gEi('chk_use').checked ? 'Y' : 'N') + '&lvl=' + enc('ddl_lvl') +
        '&adel=' + (gEi('chk_adel').checked ? 'Y' : 'N') + '&cdel=' + (gEi('chk_cdel').checked ? 'Y' : 'N');
      if (gEi('hd_chg').value == '1') p += '&psw=' + enc('tb_psw');
      axRequest('axManager_Info.aspx', p, function (text) {
        if (takeAnswer(text) && isNew) { isNew = false; gEi('tb_id').readOnly = true; }
      });
    }

    function cRemove() {
      if (isNew || !confirm(DEL_CONFIRM)) return;
      axRequest('axManager_Info.aspx', 'tp=d&stp=' + curType + '&id=' + enc('tb_id'),
        function (text) { if (takeAnswer(text)) cNew(); });
    }

    function cReset() {
      if (isNew || !confirm(PWR_CONFIRM)) return;
      axRequest('axManager_Info.aspx', 'tp=p&stp=' + curType + '&id=' + enc('tb_id'),
        function (text) { showMsg(text); });
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selType(this); };
    };
  </script>
</head>
<body>
  <form id="frmManager" runat="server">
    <table>
      <tr>
        <td valign="top"><asp:PlaceHolder ID="phList" runat="server" /></td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server">Supervisor</span></h4>
          <table>
            <tr><td>ID</td><td><asp:TextBox ID="tb_id" runat="server" MaxLength="20" /></td></tr>
            <tr><td><asp:Literal ID="ltl_name" runat="server" /></td><td><asp:TextBox ID="tb_name" runat="server" MaxLength="50" /></td></tr>
            <tr><td><asp:Literal ID="ltl_pass" runat="server" /></td>
              <td><asp:TextBox ID="tb_psw" runat="server" TextMode="Password" MaxLength="20" onchange="gEi('hd_chg').value = '1';" />
                <asp:TextBox ID="tb_repass" runat="server" TextMode="Password" MaxLength="20" /><input type="hidden" id="hd_chg" runat="server" /></td></tr>
            <tr><td><asp:Literal ID="ltl_level" runat="server" /></td><td><asp:DropDownList ID="ddl_lvl" runat="server" /></td></tr>
            <tr><td><asp:Literal ID="ltl_delau" runat="server" /></td>
              <td><asp:CheckBox ID="chk_adel" runat="server" /> <asp:CheckBox ID="chk_cdel" runat="server" /></td></tr>
            <tr><td></td><td><asp:CheckBox ID="chk_use" runat="server" Checked="true" /></td></tr>
            <tr><td><asp:Literal ID="ltl_remark" runat="server" /></td><td><asp:TextBox ID="tb_desc" runat="server" MaxLength="200" /></td></tr>
          </table>
          <input type="button" value="New" onclick="cNew();" />
          <asp:Button ID="Btn_Save" runat="server" />
          <asp:Button ID="Btn_Delete" runat="server" />
          <asp:Button ID="btn_passreset" runat="server" Text="Reset Password" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
