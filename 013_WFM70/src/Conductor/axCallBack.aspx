<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axCallBack" %>
<%-- Answers CallBack (ctp=cbc) and AbdCallBack (ctp=abd): the calls of split ds/gp/sp, dates sdt..edt and state sts
     (toxl=xl: as an Excel download); tp=q first assigns the calls id to the agents agt. Only one grid is rendered. --%>
<asp:DataGrid ID="Callback_Grid" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="CALL_DT" />
    <asp:BoundColumn DataField="CUST_TELNO" />
    <asp:BoundColumn DataField="ALLOTAGENT" />
    <asp:BoundColumn DataField="ALLOT_DT" />
    <asp:BoundColumn DataField="CALL_TRY" />
    <asp:BoundColumn DataField="CALL_STATE" />
  </Columns>
</asp:DataGrid>
<asp:DataGrid ID="Aband_Grid" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="CUST_TELNO" />
    <asp:BoundColumn DataField="CUST_ID2" />
    <asp:BoundColumn DataField="START_DT" />
    <asp:BoundColumn DataField="CALL_DT" />
    <asp:BoundColumn DataField="ALLOTAGENT" />
    <asp:BoundColumn DataField="ALLOT_DT" />
    <asp:BoundColumn DataField="CALL_TRY" />
    <asp:BoundColumn DataField="CALL_STATE" />
  </Columns>
</asp:DataGrid>
