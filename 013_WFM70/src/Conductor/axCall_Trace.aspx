<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axCall_Trace" %>
<%-- Answers Call_Trace: tp=i the IVR calls of sdt..edt whose CLI starts with id, p the agents' calls of call id,
     else the IVR call id. Only one grid is rendered. --%>
<asp:DataGrid ID="Init_Grid" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="SVC_DT" />
    <asp:BoundColumn DataField="ANI_INFO" />
    <asp:BoundColumn DataField="AGT_CTIME" />
    <asp:BoundColumn DataField="USE_STIME" />
    <asp:BoundColumn DataField="CALL_TYPE" />
    <asp:BoundColumn DataField="SHORTGNAME" />
  </Columns>
</asp:DataGrid>
<asp:DataGrid ID="Proce_Grid" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="CONNECT_DT" />
    <asp:BoundColumn DataField="DISCONNECT_DT" />
    <asp:BoundColumn DataField="USETIME" />
    <asp:BoundColumn DataField="CALL_MODE" />
    <asp:BoundColumn DataField="AGENT_NAME" />
    <asp:BoundColumn DataField="SHORTGNAME" />
  </Columns>
</asp:DataGrid>
<asp:DataGrid ID="Queue_Grid" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="SVC_DT" />
    <asp:BoundColumn DataField="ANI_INFO" />
    <asp:BoundColumn DataField="AGT_CTIME" />
    <asp:BoundColumn DataField="USE_STIME" />
    <asp:BoundColumn DataField="CALL_TYPE" />
    <asp:BoundColumn DataField="SHORTGNAME" />
  </Columns>
</asp:DataGrid>
