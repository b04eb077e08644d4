<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.Admin_Blending" %>
<%@ Register TagPrefix="uc" TagName="FolderTree" Src="UserContorl/FolderTree.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Blending</title>
  <script type="text/javascript">
    // A split of the tree lists its agents from axAdmin_Blending; Blend asks for the split the checked agents go to
    // (the next split clicked in the tree) and Apply moves them (tp=q: MCB to the server, then their blend group);
    // Check asks the server to confirm each checked agent in its split (AxPacketWork cls=cc).
    var curSplit = null, curGid = '', pickDest = false;

    function checkedAgents() {
      var ids = [], boxes = gEi('dvList').getElementsByTagName('input');
      for (var i = 0; i < boxes.length; i++) if (boxes[i].checked) ids.push(boxes[i].id);
      return ids;
    }

    function selSplit(a) {
      if (pickDest) {
        gEi('hdn_selgroup').value = a.id.replace(/:/g, ';');
        gEi('sp_dest').innerHTML = a.title;
        pickDest = false;
        return false;
      }
      curSplit = a.search.substring(1);
      curGid = a.id.replace(/:/g, ';');
      gEi('sp_OptTitle').innerHTML = a.title;
      cQuery();
      return false;
    }

    function cQuery() {
      if (!curSplit) { alert(NOT_ENTER_EF); return; }
      axRequest('axAdmin_Blending.aspx', curSplit, function (text) { gEi('dvList').innerHTML = text; });
    }

    function ppGW() {
      if (checkedAgents().length == 0) { alert(NOT_ENTER_EF); return; }
      pickDest = true;
      gEi('dvGroup').style.display = '';
    }

    function cBlend() {
      var agents = checkedAgents();
      if (agents.length == 0 || gEi('hdn_selgroup').value == '') { alert(NOT_ENTER_EF); return; }
      axRequest('axAdmin_Blending.aspx', 'tp=q&lst=' + encodeURIComponent(agents.join(';')) + '&bds=' + enc('hdn_selgroup'),
        function (text) { showMsg(text); gEi('dvGroup').style.display = 'none'; cQuery(); });
    }

    function cCheck() {
      var agents = checkedAgents(), answers = [];
      for (var i = 0; i < agents.length; i++)
        axRequest('AxPacketWork.aspx', 'cls=cc&an=' + encodeURIComponent(agents[i]) + '&gid=' + encodeURIComponent(curGid), (function (id) {
          return function (text) { answers.push(id + ': ' + text); showMsg(answers.join(', ')); };
        })(agents[i]));
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSplit(this); };
    };
  </script>
</head>
<body>
  <form id="frmBlending" runat="server">
    <input type="hidden" id="hdn_selgroup" runat="server" />
    <table>
      <tr>
        <td valign="top"><uc:FolderTree ID="uftList" runat="server" /></td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server">Blending</span></h4>
          <asp:Button ID="Btn_Retrieve" runat="server" />
          <asp:Button ID="Btn_doBlend" runat="server" />
          <input type="button" value="Check" onclick="cCheck();" />
          <div id="dvGroup" style="display:none">
            Blend into: <span id="sp_dest">(click a split in the tree)</span>
            <asp:Button ID="Btn_SetBlend" runat="server" Text="Apply" OnClientClick="cBlend(); return false;" />
          </div>
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>
          <div id="dvList"></div>
          <asp:DataGrid ID="Grd_Info" runat="server" Visible="false" />
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
