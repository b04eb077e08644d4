<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axAssignByAgent" %>
<%-- The splits of agent id (tp = u/q, else the list); only the grid is rendered. --%>
<asp:DataGrid ID="Split_Grid" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="GROUP_NAME" />
    <asp:BoundColumn DataField="PRIORITY" />
    <asp:BoundColumn DataField="LEVEL_NAME" />
  </Columns>
</asp:DataGrid>
