<%@ Control Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.UserContorl.LeftMenu" %>
<asp:PlaceHolder ID="phMenu" runat="server" />
