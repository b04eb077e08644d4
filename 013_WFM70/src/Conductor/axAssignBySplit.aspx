<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axAssignBySplit" %>
<%-- Answers AssignBySplit's script (tp = u/q, else the agents of split ds/gp/sp); only the grid is rendered. --%>
<asp:DataGrid ID="Agent_Grid" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="AGENT_ID" />
    <asp:BoundColumn DataField="AGENT_NAME" />
    <asp:BoundColumn DataField="PRIORITY" />
    <asp:BoundColumn DataField="SKILL" />
  </Columns>
</asp:DataGrid>
