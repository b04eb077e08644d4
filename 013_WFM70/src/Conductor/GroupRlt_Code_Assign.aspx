<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.GroupRlt_Code_Assign" %>
<%@ Register TagPrefix="uc" TagName="FolderTree" Src="UserContorl/FolderTree.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Completion Code Assignment</title>
  <script type="text/javascript">
    // A split of the tree checks the codes assigned to it (axGroupRlt_Code_Assign.ashx tp=s); Save replaces
    // them with the checked codes (codes = major;minor^...).
    var ax = 'axGroupRlt_Code_Assign.ashx', curSplit = null;

    function codeBoxes() { return gEi('dv_codes').getElementsByTagName('input'); }

    function selSplit(a) {
      curSplit = a.search.substring(1);
      gEi('sp_split').innerHTML = a.title;
      axRequest(ax, 'tp=s&' + curSplit, function (text) {
        if (!/^\s*\{/.test(text)) { showMsg(text); return; }
        var codes = JSON.parse(text).codes, boxes = codeBoxes();
        for (var i = 0; i < boxes.length; i++) boxes[i].checked = codes.indexOf(boxes[i].id) >= 0;
        showMsg('');
      });
      return false;
    }

    function cSave() {
      if (!curSplit) { alert(NOT_ENTER_EF); return; }
      var sel = [], boxes = codeBoxes();
      for (var i = 0; i < boxes.length; i++) if (boxes[i].checked) sel.push(boxes[i].id);
      axRequest(ax, curSplit + '&codes=' + encodeURIComponent(sel.join('^')), showMsg);
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSplit(this); };
    };
  </script>
</head>
<body>
  <form id="frmAssign" runat="server">
    <table>
      <tr>
        <td valign="top"><uc:FolderTree ID="uftList" runat="server" /></td>
        <td valign="top">
          <h4 id="sp_split"></h4>
          <div id="dv_codes" runat="server"></div>
          <asp:Button ID="Btn_Save" runat="server" />
          <div id="dvMsg"></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
