<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.Agent_Info" %>
<%@ Register TagPrefix="uc" TagName="FolderTree" Src="UserContorl/FolderTree.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Agents</title>
  <script type="text/javascript">
    // The split tree (uftList) lists the agents of a split from axAgent_Info (list: ds/gp/sp, h: the split's
    // names); an agent's ID link fills the form (q); Save adds (i) or updates (u), Delete (d), Reset (p).
    var curSplit = null, curList = null, isNew = true;

    // the list answer (a grid or <div class="noList">), one record as JSON, or an error message
    function takeAnswer(text) {
      if (/^\s*</.test(text)) { if (curList) curList.innerHTML = text; showMsg(''); return true; }
      if (/^\s*\{/.test(text)) { fillForm(JSON.parse(text)); showMsg(''); return true; }
      showMsg(text);
      return false;
    }

    function selSplit(a) {
      curSplit = a.search.substring(1);
      curList = a.nextSibling;
      axRequest('axAgent_Info.aspx', 'tp=h&' + curSplit, function (text) {
        var s = JSON.parse(text);
        gEi('hd_gid').value = s.gid || '';
        gEi('tb_gname').value = s.gfname || '';
      });
      axRequest('axAgent_Info.aspx', 'tp=s&' + curSplit, takeAnswer);
      return false;
    }

    function getInf(a) {
      axRequest('axAgent_Info.aspx', 'tp=q&' + a.search.substring(1), takeAnswer);
      return false;
    }

    function fillForm(r) {
      if (!r.id) return;
      isNew = false;
      gEi('tb_id').value = r.id; gEi('tb_id').readOnly = true;
      gEi('tb_name').value = r.name; gEi('tb_desc').value = r.desc;
      gEi('chk_use').checked = r.use == 'Y'; gEi('chk_hndv').checked = r.hndv == 'Y';
      gEi('ddl_slvl').value = r.slvl; gEi('ddl_noans').value = r.noans;
      gEi('hd_gid').value = r.gid; gEi('tb_gname').value = r.gfname;
    }

    function cNew() {
      isNew = true;
      gEi('tb_id').value = ''; gEi('tb_id').readOnly = false;
      gEi('tb_name').value = ''; gEi('tb_desc').value = '';
      gEi('chk_use').checked = true; gEi('chk_hndv').checked = false;
    }

    function formParams() {
      return 'id=' + enc('tb_id') + '&name=' + enc('tb_name') +
        '&desc=' + enc('tb_desc') + '&slvl=' + enc('ddl_slvl') +
        '&use=' + (gEi('chk_use').checked ? 'Y' : 'N') + '&hndv=' + (gEi('chk_hndv').checked ? 'Y' : 'N') +
        '&noans=' + enc('ddl_noans') + '&gid=' + enc('hd_gid');
    }

    function cSave() {
      if (gEi('tb_id').value == '' || gEi('tb_name').value == '' || gEi('hd_gid').value == '') { alert(NOT_ENTER_EF); return; }
      axRequest('axAgent_Info.aspx', 'tp=' + (isNew ? 'i' : 'u') + '&' + formParams(), function (text) {
        if (takeAnswer(text) && isNew) { isNew = false; gEi('tb_id').readOnly = true; }
      });
    }

    function cRemove() {
      if (isNew || !confirm(DEL_CONFIRM)) return;
      axRequest('axAgent_Info.aspx', 'tp=d&' + formParams(), function (text) { if (takeAnswer(text)) cNew(); });
    }

    function cReset() {
      if (isNew || !confirm(PWR_CONFIRM)) return;
      axRequest('axAgent_Info.aspx', 'tp=p&id=' + enc('tb_id'), function (text) { showMsg(text); });
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSplit(this); };
    };
  </script>
</head>
<body>
  <form id="frmAgent" runat="server">
    <table>
      <tr>
        <td valign="top"><uc:FolderTree ID="uftList" runat="server" /></td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server">Agent</span></h4>
          <table>
            <tr><td>ID</td><td><asp:TextBox ID="tb_id" runat="server" MaxLength="20" /></td></tr>
            <tr><td><span id="ltl_name" runat="server"></span></td><td><asp:TextBox ID="tb_name" runat="server" MaxLength="50" /></td></tr>
            <tr><td><asp:Literal ID="ltl_team" runat="server" /></td>
              <td><asp:TextBox ID="tb_gname" runat="server" ReadOnly="true" /><input type="hidden" id="hd_gid" runat="server" /></td></tr>
            <tr><td><asp:Literal ID="ltl_seculevel" runat="server" /></td><td><asp:DropDownList ID="ddl_slvl" runat="server" /></td></tr>
            <tr><td><asp:Literal ID="ltl_lvlopt" runat="server" /></td><td><asp:CheckBox ID="chk_hndv" runat="server" /><asp:Literal ID="ltl_vip" runat="server" /></td></tr>
            <tr><td><asp:Literal ID="ltl_noansrlt" runat="server" /></td>
              <td><asp:DropDownList ID="ddl_noans" runat="server">
                <asp:ListItem Value="P" />
                <asp:ListItem Value="W" />
              </asp:DropDownList></td></tr>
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
