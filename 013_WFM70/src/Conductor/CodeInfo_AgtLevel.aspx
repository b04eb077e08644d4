<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.CodeInfo_AgtLevel" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Agent Levels</title>
  <script type="text/javascript">
    // A level of the list (phList, links "?ltp=&lid=") is read from axLevels as JSON; Save writes its name and
    // remark (tp=u) and shows the record axLevels answers with.
    var curLevel = null, curLink = null;

    function selLevel(a) {
      curLevel = a.search.substring(1);
      curLink = a;
      axRequest('axLevels.aspx', curLevel, fillForm);
      return false;
    }

    function fillForm(text) {
      if (text.charAt(0) != '{') { showMsg(text); return; }
      var r = JSON.parse(text);
      gEi('tb_name').value = r.name || ''; gEi('tb_desc').value = r.desc || '';
      var span = curLink.parentNode.getElementsByTagName('span')[0];
      span.innerHTML = ''; span.appendChild(document.createTextNode(r.name || ''));
    }

    function cSave() {
      if (!curLevel) { alert(NOT_SEL_ITEM.replace('{0}', 'level')); return; }
      axRequest('axLevels.aspx', 'tp=u&' + curLevel + '&name=' + enc('tb_name') +
        '&desc=' + enc('tb_desc'), fillForm);
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selLevel(this); };
    };
  </script>
</head>
<body>
  <form id="frmLevel" runat="server">
    <table>
      <tr>
        <td valign="top"><h4><span id="sp_ListTitle" runat="server"></span></h4><asp:PlaceHolder ID="phList" runat="server" /></td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server"></span></h4>
          <table>
            <tr><td><asp:Literal ID="ltl_name" runat="server" /></td><td><asp:TextBox ID="tb_name" runat="server" MaxLength="50" /></td></tr>
            <tr><td><asp:Literal ID="ltl_remark" runat="server" /></td><td><asp:TextBox ID="tb_desc" runat="server" MaxLength="200" /></td></tr>
          </table>
          <asp:Button ID="Btn_Save" runat="server" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
