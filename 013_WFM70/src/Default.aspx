<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Default" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Supervisor Login</title>
  <script type="text/javascript" src="JS/Common.js"></script>
  <script type="text/javascript">
    // The ID and password are checked by the server (Btn_LoginOK_Click), which answers in lb_ErrMsg.
    function clickLoginBtn() {
      return true;
    }
  </script>
</head>
<body onload="gEi('Edt_ID').focus();">
  <form id="frmLogin" runat="server">
    <h3>Supervisor Login</h3>
    <table>
      <tr>
        <td><label for="Edt_ID">ID</label></td>
        <td><asp:TextBox ID="Edt_ID" runat="server" MaxLength="20" /></td>
      </tr>
      <tr>
        <td><label for="Edt_Pwd">Password</label></td>
        <td><asp:TextBox ID="Edt_Pwd" runat="server" TextMode="Password" MaxLength="20" /></td>
      </tr>
      <tr>
        <td></td>
        <td><asp:ImageButton ID="Btn_LoginOK" runat="server" ImageUrl="images/btn_login.gif" AlternateText="Login" /></td>
      </tr>
    </table>
    <p><asp:Label ID="lb_ErrMsg" runat="server" ForeColor="Red" /></p>
    <asp:Literal ID="Literal_Msg" runat="server" />
  </form>
</body>
</html>
