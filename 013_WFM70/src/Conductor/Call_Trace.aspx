<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.Call_Trace" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Call Trace</title>
  <script type="text/javascript">
    // Retrieve lists the IVR calls of the dates whose CLI starts with tb_id (axCall_Trace tp=i); a call's date
    // lists the agents that took it (tp=p), and one of those its queue entry (tp=q).
    function show(box, text) { gEi(box).innerHTML = text; }

    function goI(search) {
      show('dvProc', ''); show('dvQueue', '');
      axRequest('axCall_Trace.aspx', search.substring(1) + '&id=' + enc('tb_id') +
        '&sdt=' + ymd('tb_sdt') + '&edt=' + ymd('tb_edt'), function (text) { show('dvInit', text); });
    }

    function goP(a) {
      show('dvQueue', '');
      axRequest('axCall_Trace.aspx', a.search.substring(1), function (text) { show('dvProc', text); });
    }

    function goQ(a) {
      axRequest('axCall_Trace.aspx', a.search.substring(1), function (text) { show('dvQueue', text); });
    }

    window.onload = function () {
      gEi('tb_sdt').value = dayText(gEi('tb_sdt').getAttribute('dayOffset')); gEi('tb_edt').value = dayText(0);
    };
  </script>
</head>
<body>
  <form id="frmTrace" runat="server">
    <table>
      <tr><td><asp:Label ID="Lbl_custId" runat="server" /></td><td><asp:TextBox ID="tb_id" runat="server" MaxLength="20" /></td></tr>
      <tr><td><asp:Label ID="Lbl_Term" runat="server" /></td>
        <td><input type="text" id="tb_sdt" runat="server" size="10" /> ~ <input type="text" id="tb_edt" runat="server" size="10" /></td></tr>
    </table>
    <asp:Button ID="Btn_Preview" runat="server" Text="Retrieve" />
    <div><asp:Literal ID="Literal_Msg" runat="server" /></div>
    <div id="dvInit"></div>
    <div id="dvProc"></div>
    <div id="dvQueue"></div>
  </form>
</body>
</html>
