<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.LeftMenu" %>
<%@ Register TagPrefix="uc" TagName="LeftMenu" Src="UserContorl/LeftMenu.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Menu</title>
</head>
<body>
  <form id="frmMenu" runat="server">
    <uc:LeftMenu ID="uftMenu" runat="server" />
    <p><a href="../Default.aspx" target="_top">Log out</a></p>
  </form>
</body>
</html>
