<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axSGID_Info" %>
<%-- Answers Pgid_Info's script: tp = i/d (then the splits of group ds/gp), u/q ({"result", "info"} of split sp), else the split list;
     only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="USE_CHK" />
    <asp:BoundColumn DataField="SGID" />
    <asp:BoundColumn DataField="GROUP_NAME" />
    <asp:BoundColumn DataField="IO_TYPE" />
    <asp:BoundColumn DataField="ACD_PORT_WAIT_TERM" />
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
  </Columns>
</asp:DataGrid>
