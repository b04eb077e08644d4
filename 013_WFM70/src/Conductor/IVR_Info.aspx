<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.IVR_Info" %>
<%@ Register TagPrefix="uc" TagName="FolderTree" Src="UserContorl/FolderTree.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>IVR Services</title>
  <script type="text/javascript">
    // A split of the tree (uftList) lists its IVR services from axIVR_Info (ds/gp/sp) and becomes the split of the form;
    // a service link fills the form (q); Save adds (i) or updates (u), Delete removes (d).
    var curSplit = '', curList = null, curId = '';

    // a list answer (a grid or <div class="noList">), one service as JSON, or an error message
    function takeAnswer(text) {
      if (/^\s*</.test(text)) { if (curList) curList.innerHTML = text; showMsg(''); return true; }
      if (/^\s*\{/.test(text)) { fillForm(JSON.parse(text)); showMsg(''); return true; }
      showMsg(text);
      return false;
    }

    function selSplit(a) {
      curSplit = a.search.substring(1);
      curList = a.nextSibling;
      gEi('hd_gid').value = a.id;
      gEi('tb_gname').value = a.title;
      axRequest('axIVR_Info.aspx', curSplit, takeAnswer);
      return false;
    }

    function getInf(a) {
      axRequest('axIVR_Info.aspx', 'tp=q&' + a.search.substring(1), takeAnswer);
      return false;
    }

    function fillForm(r) {
      if (!r.id) return;
      curId = r.id;
      gEi('tb_name').value = r.name; gEi('tb_desc').value = r.desc;
      gEi('chk_use').checked = r.use == 'Y';
      gEi('hd_gid').value = r.gid; gEi('tb_gname').value = r.gfname;
    }

    function cNew() {
      curId = '';
      gEi('tb_name').value = ''; gEi('tb_desc').value = ''; gEi('chk_use').checked = true;
    }

    function cSave() {
      if (gEi('tb_name').value == '' || gEi('hd_gid').value == '') { alert(NOT_ENTER_EF); return; }
      var p = 'tp=' + (curId ? 'u' : 'i') + '&id=' + encodeURIComponent(curId) + '&name=' + enc('tb_name') +
        '&desc=' + enc('tb_desc') + '&use=' + (gEi('chk_use').checked ? 'Y' : 'N') +
        '&gid=' + enc('hd_gid');
      axRequest('axIVR_Info.aspx', p, function (text) { if (takeAnswer(text) && !curId) cNew(); });
    }

    function cRemove() {
      if (!curId || !confirm(DEL_CONFIRM)) return;
      axRequest('axIVR_Info.aspx', 'tp=d&id=' + encodeURIComponent(curId) + '&' + curSplit, function (text) { if (takeAnswer(text)) cNew(); });
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSplit(this); };
    };
  </script>
</head>
<body>
  <form id="frmIvr" runat="server">
    <table>
      <tr>
        <td valign="top"><uc:FolderTree ID="uftList" runat="server" /></td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server">IVR Service</span></h4>
          <table>
            <tr><td><asp:Literal ID="ltl_svcname" runat="server" /></td><td><asp:TextBox ID="tb_name" runat="server" MaxLength="50" /></td></tr>
            <tr><td><asp:Literal ID="ltl_group" runat="server" /></td>
              <td><asp:TextBox ID="tb_gname" runat="server" ReadOnly="true" /><input type="hidden" id="hd_gid" runat="server" /></td></tr>
            <tr><td><asp:Literal ID="ltl_usechk" runat="server" /></td><td><input type="checkbox" id="chk_use" runat="server" checked="checked" /></td></tr>
            <tr><td><asp:Literal ID="ltl_remark" runat="server" /></td><td><asp:TextBox ID="tb_desc" runat="server" MaxLength="200" /></td></tr>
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
