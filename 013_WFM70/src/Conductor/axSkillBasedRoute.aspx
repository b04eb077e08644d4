<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axSkillBasedRoute" %>
<%-- Skill routing of the splits of group ds/gp: tp = u (save split sp, then its row as JSON), q (its routing as JSON),
     d (delete, then the list), else the list; only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="USE_CHK" />
    <asp:BoundColumn DataField="GROUP_NAME" />
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="SEARCHTIME" />
  </Columns>
</asp:DataGrid>
