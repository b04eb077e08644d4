<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Lib.DbError" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Database Error</title>
</head>
<body>
  <h3>Database error</h3>
  <p>Server: <span id="sqlPath" runat="server"></span></p>
  <p>Error: <span id="errMsg" runat="server"></span></p>
  <p><a href="../Default.aspx" target="_top">Login page</a></p>
</body>
</html>
