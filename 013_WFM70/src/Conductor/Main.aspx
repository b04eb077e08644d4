<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.Main" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Supervisor</title>
</head>
<frameset cols="210,*">
  <frame name="menu" src="LeftMenu.aspx" />
  <frame name="contents" src="about:blank" />
</frameset>
</html>
