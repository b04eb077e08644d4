<%@ Control Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.UserContorl.FolderTree" %>
<%-- The area / group / split tree: each split is a link "?ds=&gp=&sp=" that the host page's script takes. --%>
<div class="treeBox">
  <span id="sp_OptTitle" runat="server"></span>
  <asp:PlaceHolder ID="phTreeView" runat="server" />
</div>
