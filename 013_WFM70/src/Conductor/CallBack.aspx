<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.CallBack" %>
<%@ Register TagPrefix="uc" TagName="FolderTree" Src="UserContorl/FolderTree.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Callbacks</title>
  <script type="text/javascript">
    // A split of the tree lists its calls of the dates and state from axCallBack (ctp=cbc; toxl=xl downloads the
    // list for Excel) and its agents from axMsg_Send; Assign hands the checked calls to the checked agents in turn
    // (tp=q: MSG to each agent when hd_wbt says so, CUC to the server); Delete opens CallBack_Del.
    var curSplit = null, curGid = '';

    function listParams() {
      return 'ctp=cbc&' + curSplit + '&sdt=' + ymd('td_sdate') + '&edt=' + ymd('td_edate') + '&sts=' + enc('ddl_sts');
    }

    function takeList(text) {
      if (/^\s*</.test(text)) { gEi('dvList').innerHTML = text; showMsg(''); } else showMsg(text);
    }

    function selSplit(a) {
      curSplit = a.search.substring(1);
      curGid = a.id.replace(/:/g, ';');
      gEi('sp_split').innerHTML = a.title;
      cQuery();
      axRequest('axMsg_Send.aspx', curSplit, function (text) { gEi('dvAgents').innerHTML = text; });
      return false;
    }

    function cQuery() {
      if (!curSplit) { alert(NOT_ENTER_EF); return; }
      axRequest('axCallBack.aspx', listParams(), takeList);
    }

    function cExcel() {
      if (!curSplit) { alert(NOT_ENTER_EF); return; }
      location.href = 'axCallBack.aspx?toxl=xl&' + listParams();
    }

    function onCheckBoxClick(cb) { cb.parentNode.parentNode.className = cb.checked ? 'selected' : ''; }

    function checked(box, ofRow) {
      var ids = [], inputs = gEi(box).getElementsByTagName('input');
      for (var i = 0; i < inputs.length; i++)
        if (inputs[i].type == 'checkbox' && inputs[i].checked) ids.push(ofRow ? inputs[i].parentNode.parentNode.id : inputs[i].value);
      return ids;
    }

    function cAssign() {
      var calls = checked('dvList', false), agents = checked('dvAgents', true);
      if (calls.length == 0 || agents.length == 0) { alert(NOT_ENTER_EF); return; }
      axRequest('axCallBack.aspx', 'tp=q&' + listParams() + '&id=' + encodeURIComponent(JSON.stringify(calls)) +
        '&agt=' + encodeURIComponent(JSON.stringify(agents)) + '&wbt=' + enc('hd_wbt'), takeList);
    }

    function cDelete() {
      window.open('CallBack_Del.aspx?dt=CB&gid=' + encodeURIComponent(curGid), 'cbdel', 'width=420,height=320');
    }

    window.onload = function () {
      gEi('td_sdate').value = dayText(gEi('td_sdate').getAttribute('dayOffset')); gEi('td_edate').value = dayText(0);
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSplit(this); };
    };
  </script>
</head>
<body>
  <form id="frmCallBack" runat="server">
    <input type="hidden" id="hd_wbt" runat="server" />
    <table>
      <tr>
        <td valign="top"><uc:FolderTree ID="uftList" runat="server" /></td>
        <td valign="top">
          <h4 id="sp_split"></h4>
          <asp:Literal ID="ltl_date" runat="server" Text="Date" />
          <asp:TextBox ID="td_sdate" runat="server" Columns="10" /> ~ <asp:TextBox ID="td_edate" runat="server" Columns="10" />
          <asp:Literal ID="ltl_result" runat="server" Text="Result" />
          <asp:DropDownList ID="ddl_sts" runat="server">
            <asp:ListItem Value="%" />
            <asp:ListItem Value="0" />
            <asp:ListItem Value="1" />
            <asp:ListItem Value="2" />
          </asp:DropDownList>

          <input type="button" value="Retrieve" onclick="cQuery();" />
          <input type="button" value="Excel" onclick="cExcel();" />
          <input type="button" value="Delete" onclick="cDelete();" />
          <div id="dvMsg"><asp:Literal ID="Literal_ErrMsg" runat="server" /></div>
          <div id="dvList"></div>
          <h4>Agents</h4>
          <div id="dvAgents"></div>
          <input type="button" value="Assign" onclick="cAssign();" />
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
