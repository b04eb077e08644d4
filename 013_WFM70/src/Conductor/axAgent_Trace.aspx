<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axAgent_Trace" %>
<%-- Answers Monitoring's agent window: agent id's calls of day sdt, of call modes ctp (0: all, else a:b:...);
     toxl=xl as an Excel download. Only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="CONN_DT" />
    <asp:BoundColumn DataField="DISCONN_DT" />
    <asp:BoundColumn DataField="TIMETERM" />
    <asp:BoundColumn DataField="CALL_MODE" />
    <asp:BoundColumn DataField="ANI_INFO" />
    <asp:BoundColumn DataField="SHORTGNAME" />
  </Columns>
</asp:DataGrid>
