<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.GroupAgent_Result" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title id="pageTitle" runat="server">Agent Results</title>
</head>
<body>
  <form id="frmResult" runat="server">
    <h4><asp:Literal ID="ltl_title" runat="server" /></h4>
    <table>
      <tr><td>Login time</td><td><asp:Label ID="Lbl_Login" runat="server" /></td></tr>
      <tr><td>Inbound calls</td><td><asp:Label ID="Lbl_BusyCnt" runat="server" /></td></tr>
      <tr><td>Outbound calls</td><td><asp:Label ID="Lbl_BusyCnt2" runat="server" /></td></tr>
      <tr><td>Talk time</td><td><asp:Label ID="Lbl_BusyTime" runat="server" /></td></tr>
      <tr><td>Wait time</td><td><asp:Label ID="Lbl_WaitTime" runat="server" /></td></tr>
      <tr><td>Wrap-up time</td><td><asp:Label ID="Lbl_EndReady" runat="server" /></td></tr>
    </table>
    <asp:Image ID="Img_Chart" runat="server" Width="300" Height="200" />
    <div><asp:Literal ID="Literal_ErrMsg" runat="server" /></div>
  </form>
</body>
</html>
