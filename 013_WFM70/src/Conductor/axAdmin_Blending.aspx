<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axAdmin_Blending" %>
<%-- Answers Admin_Blending: the agents of split ds/gp/sp (rows and check boxes by agent id); tp=q moves the agents
     lst (a;b;...) into the blend group bds (area;group;split). Only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="AGENT_ID" />
    <asp:BoundColumn DataField="AGENT_NAME" />
    <asp:BoundColumn DataField="AGTSTATUS" />
  </Columns>
</asp:DataGrid>
