<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.Msg_Send" %>
<%@ Register TagPrefix="uc" TagName="FolderTree" Src="UserContorl/FolderTree.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Messages to Agents</title>
  <script type="text/javascript">
    // A split of the tree lists its agents from axMsg_Send (each row's id "agent:tel:ip"); Send hands the message
    // to the checked agents (tp=q: an MSG packet to each agent's port) and shows each one's result.

    function selSplit(a) {
      gEi('sp_split').innerHTML = a.title;
      axRequest('axMsg_Send.aspx', a.search.substring(1), function (text) { gEi('dvList').innerHTML = text; });
      return false;
    }

    function cSend() {
      var rows = [], boxes = gEi('dvList').getElementsByTagName('input');
      for (var i = 0; i < boxes.length; i++) if (boxes[i].checked) rows.push(boxes[i].parentNode.parentNode.id);
      if (rows.length == 0 || gEi('Edt_Msg').value == '') { alert(NOT_ENTER_EF); return; }
      axRequest('axMsg_Send.aspx', 'tp=q&lst=' + encodeURIComponent(rows.join(';')) + '&wbt=' + enc('hd_wbt') +
        '&msg=' + enc('Edt_Msg'), function (text) {
          if (!/^\s*\{/.test(text)) { showMsg(text); return; }
          var agents = JSON.parse(text).agent;
          for (var i = 0; i < agents.length; i++) {
            var row = agents[i].id ? gEi(agents[i].id) : null;
            if (row) row.cells[4].innerHTML = agents[i].result;
          }
          showMsg('');
        });
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSplit(this); };
    };
  </script>
</head>
<body>
  <form id="frmMsg" runat="server">
    <input type="hidden" id="hd_wbt" runat="server" />
    <table>
      <tr>
        <td valign="top"><uc:FolderTree ID="uftList" runat="server" /></td>
        <td valign="top">
          <h4><span id="sp_selgroup" runat="server"></span> <span id="sp_split"></span></h4>
          <div id="dvList"></div>
          <asp:Literal ID="ltl_msg" runat="server" />
          <asp:TextBox ID="Edt_Msg" runat="server" TextMode="MultiLine" Rows="3" Columns="50" />
          <asp:Button ID="Btn_MsgSend" runat="server" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /><asp:Literal ID="Literal_ErrMsg" runat="server" /></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
