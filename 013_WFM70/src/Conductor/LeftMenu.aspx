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
  </form>
</body>
</html>
