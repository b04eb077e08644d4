<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.AssignBySplit" %>
<%@ Register TagPrefix="uc" TagName="FolderTree" Src="UserContorl/FolderTree.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Assignment by Split</title>
  <script type="text/javascript">
    // A split of the tree (uftList) lists its agents from axAssignBySplit and marks them in Grid_List (q);
    // Save assigns the checked agents with their priority and skill (u, agents "id;priority;skill;name^...").
    // An agent's name shows the splits it is assigned to (axAssignByAgent).
    var curSplit = null, curList = null;

    function agentRows() {
      var rows = gEi('Grid_List').getElementsByTagName('tr'), list = [];
      for (var i = 0; i < rows.length; i++) if (rows[i].id) list.push(rows[i]);
      return list;
    }

    function selSplit(a) {
      curSplit = a.search.substring(1);
      curList = a.nextSibling;
      gEi('sp_OptTitle').innerHTML = a.title;
      axRequest('axAssignBySplit.aspx', 'tp=s&' + curSplit, function (text) { curList.innerHTML = text; });
      axRequest('axAssignBySplit.aspx', 'tp=q&' + curSplit, function (text) {
        var agents = JSON.parse(text).agents, byId = {};
        for (var i = 0; i < agents.length; i++) byId[agents[i].id] = agents[i];
        var rows = agentRows();
        for (var i = 0; i < rows.length; i++) {
          var ag = byId[rows[i].id], sel = rows[i].getElementsByTagName('select');
          var on = ag && ag.skill != '-';
          rows[i].getElementsByTagName('input')[0].checked = on;
          sel[0].value = on ? ag.priority : '10';
          sel[1].value = on ? ag.skill : '9';
        }
      });
      return false;
    }

    function cSave() {
      if (!curSplit) { alert(NOT_SEL_ITEM.replace('{0}', 'split')); return; }
      var rows = agentRows(), agents = [];
      for (var i = 0; i < rows.length; i++) {
        if (!rows[i].getElementsByTagName('input')[0].checked) continue;
        var sel = rows[i].getElementsByTagName('select');
        agents.push([rows[i].id, sel[0].value, sel[1].value, rows[i].cells[2].innerText].join(';'));
      }
      axRequest('axAssignBySplit.aspx', 'tp=u&' + curSplit + '&agents=' + encodeURIComponent(agents.join('^')), function (text) {
        if (/^\s*</.test(text)) { curList.innerHTML = text; showMsg(''); } else showMsg(text);
      });
    }

    function showAgent(row) {
      axRequest('axAssignByAgent.aspx', 'id=' + encodeURIComponent(row.id), function (text) { gEi('dvAgentSplits').innerHTML = text; });
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSplit(this); };
      var rows = agentRows();
      for (var i = 0; i < rows.length; i++) rows[i].cells[2].onclick = function () { showAgent(this.parentNode); };
    };
  </script>
</head>
<body>
  <form id="frmAssign" runat="server">
    <table>
      <tr>
        <td valign="top"><uc:FolderTree ID="uftList" runat="server" /></td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server">Split</span></h4>
          <h4><span id="sp_ListTitle" runat="server">Agents</span></h4>
          <asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
            <Columns>
              <asp:TemplateColumn><ItemTemplate><input type="checkbox" /></ItemTemplate></asp:TemplateColumn>
              <asp:BoundColumn DataField="AGENT_ID" />
              <asp:BoundColumn DataField="AGENT_NAME" />
              <asp:TemplateColumn><ItemTemplate><asp:DropDownList ID="Priority" runat="server" /></ItemTemplate></asp:TemplateColumn>
              <asp:TemplateColumn><ItemTemplate><asp:DropDownList ID="Skill" runat="server" /></ItemTemplate></asp:TemplateColumn>
            </Columns>
          </asp:DataGrid>
          <asp:Button ID="Btn_Save" runat="server" Text="Save" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>
          <div id="dvAgentSplits"></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
