<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Lib.ErrorPage" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Error</title>
</head>
<body>
  <h3>An error occurred while processing the request.</h3>
  <p>Page: <span id="sp_page" runat="server"></span></p>
  <p>Message: <span id="sp_msg" runat="server">The error was written to the site's log (Log/Supervisor_yyyyMMdd.log).</span></p>
  <p><a href="../Default.aspx" target="_top">Login page</a></p>
</body>
</html>
