<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.AxGroupAgt" %>
<%-- Answers Monitoring: the agents of split gid (area;group;split) in status sts (% or empty: all). Only the grid is rendered. --%>
<asp:DataGrid ID="Grd_Info" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:BoundColumn DataField="AGENT_TEL_NO" />
    <asp:BoundColumn DataField="AGENT_ID" />
    <asp:BoundColumn DataField="AGENT_NAME" />
    <asp:BoundColumn DataField="DEVICESTATUS" />
    <asp:BoundColumn DataField="AGENTSTATUS" />
    <asp:BoundColumn DataField="CURCALLSTATUS0" />
    <asp:BoundColumn DataField="chgtime" />
    <asp:BoundColumn DataField="CUST_ID" />
  </Columns>
</asp:DataGrid>
