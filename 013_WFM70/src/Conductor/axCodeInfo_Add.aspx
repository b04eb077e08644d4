<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axCodeInfo_Add" %>
<%-- Answers CodeInfo_Add's script: tp = i/d (then the server list), u/q (server ip as JSON), h (is ip a call recorder),
     else the IVR server list; only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="USE_YN" />
    <asp:BoundColumn DataField="CODE_DESC" />
    <asp:BoundColumn DataField="IPADDR" />
  </Columns>
</asp:DataGrid>
