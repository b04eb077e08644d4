<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axAgent_Info" %>
<%-- Answers Agent_Info's script (tp = i/u/d/p/h/q, else the agents of split ds/gp/sp); only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="USE_CHK" />
    <asp:BoundColumn DataField="AGENT_ID" />
    <asp:BoundColumn DataField="AGENT_NAME" />
    <asp:BoundColumn DataField="REMARK" />
    <asp:BoundColumn DataField="SECURITY_LEVEL" />
  </Columns>
</asp:DataGrid>
