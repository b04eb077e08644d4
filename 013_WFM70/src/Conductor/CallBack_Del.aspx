<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.CallBack_Del" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title id="pageTitle" runat="server">Delete Callbacks</title>
  <script type="text/javascript">
    // Delete posts the form: DeleteCallBack_Proc removes the callbacks (dt=CB) or abandoned calls (dt=AD) of the
    // split (gid) and dates, all or the completed ones. The date boxes take the form of their lang (ko yyyy-mm-dd, de dd.mm.yyyy,
    // en-us mm/dd/yyyy, else dd/mm/yyyy).
    function clickDelBtn() {
      return confirm(DEL_CONFIRM);
    }

    function langDate(box) {
      var p = dayText(0).split('-'), lang = box.getAttribute('lang');
      box.value = lang == 'ko' ? p.join('-') : lang == 'de' ? p[2] + '.' + p[1] + '.' + p[0] : lang == 'en-us' ? p[1] + '/' + p[2] + '/' + p[0] : p[2] + '/' + p[1] + '/' + p[0];
    }

    window.onload = function () {
      if (gEi('td_sdate').value == '') langDate(gEi('td_sdate'));
      if (gEi('td_edate').value == '') langDate(gEi('td_edate'));
    };
  </script>
</head>
<body>
  <form id="frmDel" runat="server">
    <h4><asp:Literal ID="ltl_title" runat="server" /></h4>
    <input type="hidden" id="hd_deltype" runat="server" />
    <input type="hidden" id="hd_selgroup" runat="server" />
    <asp:DropDownList ID="Ddl_Area" runat="server" Visible="false" />
    <table>
      <tr><td><asp:Literal ID="ltl_group" runat="server" /></td><td><asp:TextBox ID="tb_selgroup" runat="server" ReadOnly="true" /></td></tr>
      <tr><td><asp:Literal ID="ltl_term" runat="server" /></td>
        <td><asp:TextBox ID="td_sdate" runat="server" Columns="10" /> ~ <asp:TextBox ID="td_edate" runat="server" Columns="10" /></td></tr>
      <tr><td><asp:Literal ID="ltl_result" runat="server" /></td>
        <td><asp:RadioButtonList ID="rbl_result" runat="server" RepeatDirection="Horizontal">
          <asp:ListItem Value="%" Selected="True" />
          <asp:ListItem Value="2" />
        </asp:RadioButtonList></td></tr>
    </table>
    <asp:Button ID="Btn_Ok" runat="server" />
    <input type="button" id="btnCancel" runat="server" onclick="window.close();" />
    <div><asp:Label ID="lb_delresult" runat="server" /></div>
  </form>
</body>
</html>
