<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.CondEnv_Power" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Menu Rights</title>
  <script type="text/javascript">
    // Each box is a menu item of ConMenu.xml at the chosen supervisor level; a click writes its flag through
    // Lib/SaveXmlFile (mode CO, fpath: level, xpath: item id, value 1 or 0), which answers "OK" or the error.
    function goAct(chk) {
      var lvl = gEi('ddl_AdmLevel').value;
      axRequest('../Lib/SaveXmlFile.aspx', 'mode=CO&fpath=' + encodeURIComponent(lvl) + '&xpath=' + encodeURIComponent(chk.id) +
        '&value=' + (chk.checked ? '1' : '0'), function (text) {
        if (text != 'OK') { chk.checked = !chk.checked; alert(text); }
      });
    }
  </script>
</head>
<body>
  <form id="frmPower" runat="server">
    <h4><span id="wndtitle" runat="server">Menu Rights</span></h4>
    <asp:Literal ID="ltl_slvl" runat="server" />
    <asp:DropDownList ID="ddl_AdmLevel" runat="server" AutoPostBack="true">
      <asp:ListItem Value="1">1</asp:ListItem>
      <asp:ListItem Value="2">2</asp:ListItem>
      <asp:ListItem Value="3">3</asp:ListItem>
      <asp:ListItem Value="4">4</asp:ListItem>
    </asp:DropDownList>
    <asp:PlaceHolder ID="ph_result" runat="server" />
  </form>
</body>
</html>
