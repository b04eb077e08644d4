<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.GroupRltCode_Input" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Completion Codes</title>
  <script type="text/javascript">
    // The major codes (phList, or axGroupRltCode_Input.ashx ctp=u) each open their minor codes (ctp=l&uc=);
    // a code link fills the form (tp=q); Save adds (i) or updates (u), Delete removes (d) the major or minor code.
    var ax = 'axGroupRltCode_Input.ashx', curCtp = 'u', curMajor = '', isNew = true;

    // a list (majors for ctp=u, minors otherwise), one code as JSON, or an error message
    function takeAnswer(text, ctp) {
      if (/^\s*</.test(text)) { gEi(ctp == 'u' ? 'dvMajors' : 'dvMinors').innerHTML = text; hookMajors(); showMsg(''); return true; }
      if (/^\s*\{/.test(text)) { fillForm(JSON.parse(text)); showMsg(''); return true; }
      showMsg(text);
      return false;
    }

    function selMajor(a) {
      curMajor = arg(a.search.substring(1), 'uc');
      gEi('sp_major').innerHTML = a.innerHTML;
      axRequest(ax, 'ctp=l&uc=' + encodeURIComponent(curMajor), function (t) { takeAnswer(t, 'l'); });
      curCtp = 'u';
      axRequest(ax, 'tp=q&ctp=u&uc=' + encodeURIComponent(curMajor), function (t) { takeAnswer(t, 'u'); });
      return false;
    }

    function getInf(a) {
      curCtp = 'l';
      axRequest(ax, 'tp=q&ctp=l&' + a.search.substring(1), function (t) { takeAnswer(t, 'l'); });
      return false;
    }

    function fillForm(r) {
      if (!r.id) return;
      isNew = false;
      gEi('tb_id').value = r.id; gEi('tb_id').readOnly = true;
      gEi('tb_name').value = r.name; gEi('chk_use').checked = r.use != 'N';
      gEi('sp_level').innerHTML = curCtp == 'u' ? 'Major code' : 'Minor code';
    }

    // ctp u: a new major code; l: a new minor code of the selected major
    function cNew(ctp) {
      if (ctp == 'l' && curMajor == '') { alert(NOT_ENTER_EF); return; }
      isNew = true; curCtp = ctp;
      gEi('tb_id').value = ''; gEi('tb_id').readOnly = false;
      gEi('tb_name').value = ''; gEi('chk_use').checked = true;
      gEi('sp_level').innerHTML = ctp == 'u' ? 'New major code' : 'New minor code';
    }

    function formParams() {
      var id = gEi('tb_id').value;
      return 'ctp=' + curCtp + '&id=' + encodeURIComponent(id) + '&name=' + enc('tb_name') +
        '&use=' + (gEi('chk_use').checked ? 'Y' : 'N') + '&uc=' + encodeURIComponent(curCtp == 'u' ? id : curMajor) +
        '&lc=' + encodeURIComponent(curCtp == 'u' ? '' : id);
    }

    function cSave() {
      if (gEi('tb_id').value == '' || gEi('tb_name').value == '') { alert(NOT_ENTER_EF); return; }
      var ctp = curCtp;
      axRequest(ax, 'tp=' + (isNew ? 'i' : 'u') + '&' + formParams(), function (text) {
        if (takeAnswer(text, ctp) && isNew) { isNew = false; gEi('tb_id').readOnly = true; }
        if (ctp == 'u') axRequest(ax, 'ctp=u', function (t) { takeAnswer(t, 'u'); });
        else axRequest(ax, 'ctp=l&uc=' + encodeURIComponent(curMajor), function (t) { takeAnswer(t, 'l'); });
      });
    }

    function cRemove() {
      if (isNew || !confirm(DEL_CONFIRM)) return;
      var ctp = curCtp;
      axRequest(ax, 'tp=d&' + formParams(), function (text) {
        if (takeAnswer(text, ctp)) { if (ctp == 'u') { curMajor = ''; gEi('dvMinors').innerHTML = ''; } cNew(ctp); }
      });
    }

    function hookMajors() {
      var links = gEi('dvMajors').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) if (links[i].id != 'ROOT_0') links[i].onclick = function () { return selMajor(this); };
    }

    window.onload = function () { hookMajors(); cNew('u'); };
  </script>
</head>
<body>
  <form id="frmCode" runat="server">
    <table>
      <tr>
        <td valign="top"><div id="dvMajors"><asp:PlaceHolder ID="phList" runat="server" /></div></td>
        <td valign="top"><h4 id="sp_major"></h4><div id="dvMinors"></div></td>
        <td valign="top">
          <h4 id="sp_level"></h4>
          <table>
            <tr><td>Code</td><td><asp:TextBox ID="tb_id" runat="server" MaxLength="2" /></td></tr>
            <tr><td>Description</td><td><asp:TextBox ID="tb_name" runat="server" MaxLength="100" /></td></tr>
            <tr><td></td><td><asp:CheckBox ID="chk_use" runat="server" Checked="true" /></td></tr>
          </table>
          <input type="button" value="New major code" onclick="cNew('u');" />
          <input type="button" value="New minor code" onclick="cNew('l');" />
          <asp:Button ID="Btn_Save" runat="server" />
          <asp:Button ID="Btn_Delete" runat="server" />
          <div id="dvMsg"><asp:Literal ID="Literal_ErrMsg" runat="server" /></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
