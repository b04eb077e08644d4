<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.axMsg_Send" %>
<%-- Answers Msg_Send (and CallBack's agent list): the agents of split ds/gp/sp, each row's id "agent:tel:ip";
     tp=q sends msg to the agents lst and answers their results as JSON. --%>
<asp:DataGrid ID="Grid_List" runat="server" AutoGenerateColumns="false" CssClass="list">
  <Columns>
    <asp:TemplateColumn><ItemTemplate><input type="checkbox" /></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="AGENT_ID" />
    <asp:BoundColumn DataField="AGENT_NAME" />
    <asp:BoundColumn DataField="PRIORITY" />
    <asp:BoundColumn DataField="RESULT" />
  </Columns>
</asp:DataGrid>
