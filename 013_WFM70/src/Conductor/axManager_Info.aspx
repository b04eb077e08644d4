<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axManager_Info" %>
<%-- Answers Manager_Info's script (tp = i/u/d/p/q/s, stp = c or w); only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="USE_CHK" />
    <asp:BoundColumn DataField="AGENT_ID" />
    <asp:BoundColumn DataField="AGENT_NAME" />
    <asp:BoundColumn DataField="REMARK" />
    <asp:BoundColumn DataField="AGENT_LEVEL" />
  </Columns>
</asp:DataGrid>
