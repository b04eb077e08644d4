<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.CodeDetail_ByAgt" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Completion Codes by Agent</title>
  <script type="text/javascript">
    // A agent of the tree (phTreeView) is picked; Retrieve lists its calls between the two dates from axCompCodeHistory.
    var curSel = null;

    function selNode(a) {
      curSel = a.search.substring(1);
      gEi('sp_sel').innerHTML = a.innerHTML;
      cQuery();
      return false;
    }

    function cQuery() {
      if (!curSel) { alert(NOT_ENTER_EF); return; }
      axRequest('axCompCodeHistory.aspx', curSel + '&sdt=' + ymd('txtSDate') + '&edt=' + ymd('txtEDate'), function (text) { gEi('dvList').innerHTML = text; });
    }

    window.onload = function () {
      gEi('txtSDate').value = dayText(0); gEi('txtEDate').value = dayText(0);
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selNode(this); };
    };
  </script>
</head>
<body>
  <form id="frmHistory" runat="server">
    <table>
      <tr>
        <td valign="top"><asp:PlaceHolder ID="phTreeView" runat="server" /></td>
        <td valign="top">
          <h4 id="sp_sel"></h4>
          <input type="text" id="txtSDate" runat="server" size="10" /> ~ <input type="text" id="txtEDate" runat="server" size="10" />
          <asp:Button ID="Btn_Retrieve" runat="server" Text="Retrieve" />
          <asp:DataGrid ID="Grid_List" runat="server" Visible="false" />
          <div id="dvList"></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
