<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.RouteSet" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Routing</title>
  <script type="text/javascript">
    // Date routing: a service of the tree (?svc=&ds=) becomes the service of the form. The site has no endpoint that
    // stores date routing, so Save and Delete only check the form and say so.
    // Skill routing: the splits of a group (division and group codes) from axSkillBasedRoute; a split link reads its
    // routing (q); Save stores it (u, answering the split's row as JSON), Delete removes it (d, answering the list).
    var curSvc = '', curSplit = '';

    function showIn(id, text) { gEi(id).innerHTML = ''; gEi(id).appendChild(document.createTextNode(text)); }

    function selSvc(a) {
      curSvc = arg(a.search.substring(1), 'svc');
      showIn('sp_OptTitle', a.innerHTML.replace(/&amp;/g, '&') + ' (' + curSvc + ')');
      return false;
    }

    function cSave() {
      if (!curSvc) { alert(NOT_ENTER_EF); return; }
      if (gEi('tb_sdt').value > gEi('tb_edt').value && gEi('tb_edt').value != '') { alert(INVALID_TERM_SET); return; }
      showMsg('Date routing is not stored by this site.');
    }

    function cRemove() { showMsg('Date routing is not stored by this site.'); }

    function sbAnswer(text) {
      if (/^\s*</.test(text)) { gEi('dvSkill').innerHTML = text; return true; }
      if (/^\s*\{/.test(text)) {
        var r = JSON.parse(text);
        if (r.gname != null) { showIn('dvSbMsg', r.gname + ': ' + (r.lvls || '-') + ' ' + r.stime); sbList(); }
        else { gEi('chk_sbuse').checked = r.use == 'Y'; gEi('tb_sbmin').value = r.min; gEi('tb_sbmax').value = r.max; gEi('tb_sbtime').value = r.stime; }
        return true;
      }
      showIn('dvSbMsg', text);
      return false;
    }

    function sbList() { axRequest('axSkillBasedRoute.aspx', 'ds=' + enc('tb_sbds') + '&gp=' + enc('tb_sbgp'), sbAnswer); }

    function getInf(a) {
      curSplit = a.search.substring(1);
      gEi('sp_sbsplit').innerHTML = a.innerHTML;
      axRequest('axSkillBasedRoute.aspx', 'tp=q&' + curSplit, sbAnswer);
      return false;
    }

    function sbSave() {
      if (!curSplit) return;
      axRequest('axSkillBasedRoute.aspx', 'tp=u&' + curSplit + '&use=' + (gEi('chk_sbuse').checked ? 'Y' : 'N') + '&min=' + enc('tb_sbmin') +
        '&max=' + enc('tb_sbmax') + '&stime=' + enc('tb_sbtime'), sbAnswer);
    }

    function sbRemove() {
      if (!curSplit || !confirm(DEL_CONFIRM)) return;
      axRequest('axSkillBasedRoute.aspx', 'tp=d&' + curSplit, sbAnswer);
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSvc(this); };
    };
  </script>
</head>
<body>
  <form id="frmRoute" runat="server">
    <input type="hidden" id="hd_gid" runat="server" />
    <table>
      <tr>
        <td valign="top"><asp:PlaceHolder ID="phList" runat="server" /></td>
        <td valign="top">
          <h4>Date routing: <span id="sp_OptTitle" runat="server"></span></h4>
          <table>
            <tr><td></td><td><asp:CheckBox ID="chk_use" runat="server" /></td></tr>
            <tr><td>Applies</td>
              <td><asp:DropDownList ID="ddl_atp" runat="server">
                <asp:ListItem Value="D" Text="Every day" /><asp:ListItem Value="S" Text="On a date" /><asp:ListItem Value="T" Text="From / to" />
              </asp:DropDownList></td></tr>
            <tr><td>Date</td><td><asp:TextBox ID="tb_specdt" runat="server" MaxLength="10" /></td></tr>
            <tr><td>From / to</td><td><asp:TextBox ID="tb_sdt" runat="server" MaxLength="10" /> - <asp:TextBox ID="tb_edt" runat="server" MaxLength="10" /></td></tr>
            <tr><td>Start time</td>
              <td><asp:TextBox ID="tb_stm_hour" runat="server" MaxLength="2" />:<asp:TextBox ID="tb_stm_min" runat="server" MaxLength="2" />
                <asp:DropDownList ID="ddl_stmode" runat="server"><asp:ListItem Value="AM" /><asp:ListItem Value="PM" /></asp:DropDownList></td></tr>
            <tr><td>End time</td>
              <td><asp:TextBox ID="tb_etm_hour" runat="server" MaxLength="2" />:<asp:TextBox ID="tb_etm_min" runat="server" MaxLength="2" />
                <asp:DropDownList ID="ddl_etmode" runat="server"><asp:ListItem Value="AM" /><asp:ListItem Value="PM" /></asp:DropDownList></td></tr>
            <tr><td>Route to</td>
              <td><asp:DropDownList ID="ddl_ttp" runat="server"><asp:ListItem Value="G" Text="Split" /><asp:ListItem Value="T" Text="Phone number" /></asp:DropDownList>
                <asp:TextBox ID="tb_dest" runat="server" /></td></tr>
          </table>
          <asp:Button ID="Btn_Save" runat="server" />
          <asp:Button ID="Btn_Delete" runat="server" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>

          <h4>Skill-based routing</h4>
          Division <input type="text" id="tb_sbds" value="A1" size="3" /> Group <input type="text" id="tb_sbgp" size="6" />
          <input type="button" value="List" onclick="sbList();" />
          <div id="dvSkill"></div>
          <table>
            <tr><td>Split</td><td><span id="sp_sbsplit"></span></td></tr>
            <tr><td>Use</td><td><input type="checkbox" id="chk_sbuse" /></td></tr>
            <tr><td>Skill levels (min / max)</td><td><input type="text" id="tb_sbmin" size="3" /> / <input type="text" id="tb_sbmax" size="3" /></td></tr>
            <tr><td>Search after (sec)</td><td><input type="text" id="tb_sbtime" size="4" /></td></tr>
          </table>
          <input type="button" value="Save" onclick="sbSave();" />
          <input type="button" value="Delete" onclick="sbRemove();" />
          <div id="dvSbMsg"></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
