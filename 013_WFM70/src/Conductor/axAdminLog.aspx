<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axAdminLog" %>
<%-- Answers Admin_Log: supervisor id's log of sdt..edt and type wtp (0: all); toxl=xl as an Excel download. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="LOG_DT" />
    <asp:BoundColumn DataField="IP_ADDR" />
    <asp:BoundColumn DataField="DETAIL" />
  </Columns>
</asp:DataGrid>
