<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axIVR_Info" %>
<%-- Answers IVR_Info's script: tp = i/d (then the services of the split), u/q (service id as JSON), else the services of
     split ds/gp/sp (or gid); only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="USE_CHK" />
    <asp:BoundColumn DataField="SVC_CODE" />
    <asp:BoundColumn DataField="SVC_NAME" />
    <asp:BoundColumn DataField="REMARK" />
  </Columns>
</asp:DataGrid>
