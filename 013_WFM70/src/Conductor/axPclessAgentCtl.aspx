<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axPclessAgentCtl" %>
<%-- Answers PclessAgentCtl: tp=s the PC-less agents of split ds/gp/sp; q the status of agent id (agent;tel) as JSON;
     STS (state stp) and WTM (wrap-up time pm) change it and answer the same JSON. Only the grid is rendered. --%>
<asp:DataGrid ID="Agent_Grid" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="TELNO" />
    <asp:BoundColumn DataField="AGENT_ID" />
    <asp:BoundColumn DataField="AGENT_NAME" />
    <asp:BoundColumn DataField="PORTSTATUS" />
    <asp:BoundColumn DataField="AGENTSTATUS" />
    <asp:BoundColumn DataField="CURCALLSTATUS0" />
    <asp:BoundColumn DataField="chgtime" />
    <asp:BoundColumn DataField="WUPTIME" />
  </Columns>
</asp:DataGrid>
