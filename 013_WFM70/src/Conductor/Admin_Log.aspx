<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.Admin_Log" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Administrator Log</title>
  <script type="text/javascript">
    // A supervisor of the tree (phTreeView) lists what they did in the dates, of the type ddl_wtp, from axAdminLog;
    // Excel downloads the same list (toxl=xl).
    var curAdm = null;

    function listParams() {
      return curAdm + '&sdt=' + ymd('td_sdate') + '&edt=' + ymd('td_edate') + '&wtp=' + gEi('ddl_wtp').value;
    }

    function selAdm(a) {
      curAdm = a.search.substring(1);
      gEi('sp_adm').innerHTML = a.innerHTML;
      cQuery();
      return false;
    }

    function cQuery() {
      if (!curAdm) { alert(NOT_ENTER_EF); return; }
      axRequest('axAdminLog.aspx', listParams(), function (text) { gEi('dvList').innerHTML = text; });
    }

    function cExcel() {
      if (!curAdm) { alert(NOT_ENTER_EF); return; }
      location.href = 'axAdminLog.aspx?toxl=xl&' + listParams();
    }

    window.onload = function () {
      gEi('td_sdate').value = dayText(gEi('td_sdate').getAttribute('dayOffset')); gEi('td_edate').value = dayText(0);
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selAdm(this); };
    };
  </script>
</head>
<body>
  <form id="frmAdminLog" runat="server">
    <input type="hidden" id="hdn_rltcnt" runat="server" />
    <table>
      <tr>
        <td valign="top"><asp:PlaceHolder ID="phTreeView" runat="server" /></td>
        <td valign="top">
          <h4 id="sp_adm"></h4>
          <asp:Label ID="Lbl_Term" runat="server" />
          <asp:Label ID="lbTerm" runat="server" />
          <input type="text" id="td_sdate" runat="server" size="10" /> ~ <input type="text" id="td_edate" runat="server" size="10" />
          <asp:Label ID="lbWorkType" runat="server" />
          <asp:DropDownList ID="ddl_wtp" runat="server">
            <asp:ListItem Value="0" />
            <asp:ListItem Value="1" />
            <asp:ListItem Value="2" />
            <asp:ListItem Value="3" />
          </asp:DropDownList>
          <input type="button" value="Retrieve" onclick="cQuery();" />
          <input type="button" value="Excel" onclick="cExcel();" />
          <div><asp:Literal ID="Literal_Msg" runat="server" /></div>
          <div id="dvList"></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
