<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.ConEnv_SecuLevel" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Security Levels</title>
  <script type="text/javascript">
    // A cell of the table (link id "FUNC_LEVEL", e.g. "004_7") opens pnPop; Yes / No sends the feature's
    // permission at that level to axConEnv_SecuLevel (lvl, cmd E or D), whose {"result":...} is shown in the cell.
    function openPop(a) {
      gEi('hd_opts').value = a.id;
      gEi('sp_item').innerHTML = a.id;
      gEi('pnPop').style.display = '';
      return false;
    }

    function setLevel(cmd) {
      var id = gEi('hd_opts').value;
      gEi('pnPop').style.display = 'none';
      axRequest('axConEnv_SecuLevel.aspx', 'lvl=' + encodeURIComponent(id) + '&cmd=' + cmd, function (text) {
        var r = JSON.parse(text).result;
        if (r == 'Y' || r == 'N') gEi(id).innerHTML = r; else alert(FAIL_MODIFY + ' (' + r + ')');
      });
      return false;
    }

    window.onload = function () {
      var links = gEi('ph_table').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return openPop(this); };
    };
  </script>
</head>
<body>
  <form id="frmSecuLevel" runat="server">
    <asp:DropDownList ID="ddl_level" runat="server" Visible="false" />
    <asp:Button ID="Btn_Retrieve" runat="server" Visible="false" />
    <asp:DataGrid ID="Grd_Info" runat="server" Visible="false" />
    <div id="ph_table"><asp:PlaceHolder ID="ph_secuitem" runat="server" /></div>
    <div id="pnPop" style="display: none">
      <span id="sp_item"></span>:
      <a href="#" onclick="return setLevel('E');"><asp:Literal ID="ltl_enable" runat="server" /></a>
      <a href="#" onclick="return setLevel('D');"><asp:Literal ID="ltl_disable" runat="server" /></a>
      <input type="hidden" id="hd_opts" runat="server" />
    </div>
  </form>
</body>
</html>
