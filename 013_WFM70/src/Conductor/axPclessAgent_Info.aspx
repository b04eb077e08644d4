<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axPclessAgent_Info" %>
<%-- Answers PclessAgent_Info's script (tp = i/u/d/h/q, else the PC-less agents of split ds/gp/sp); only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="USE_CHK" />
    <asp:BoundColumn DataField="TELNO" />
    <asp:BoundColumn DataField="AID" />
    <asp:BoundColumn DataField="ANAME" />
    <asp:BoundColumn DataField="REMARK" />
  </Columns>
</asp:DataGrid>
