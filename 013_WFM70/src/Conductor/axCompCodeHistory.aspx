<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axCompCodeHistory" %>
<%-- Answers CallResultDetail (tp=c, c1/c2) and CodeDetail_ByAgt (aid) with the calls of sdt..edt; only the grid is rendered. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="AGENT_ID" />
    <asp:BoundColumn DataField="AGENT_NAME" />
    <asp:BoundColumn DataField="CUST_ID" />
    <asp:BoundColumn DataField="CUST_TEL_NO" />
    <asp:BoundColumn DataField="START_DT" />
    <asp:BoundColumn DataField="TT" />
    <asp:BoundColumn DataField="CODE_DESC" />
    <asp:BoundColumn DataField="RESULT_DESC" />
  </Columns>
</asp:DataGrid>
