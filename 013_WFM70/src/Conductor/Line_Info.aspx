<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.Line_Info" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Lines</title>
  <script type="text/javascript">
    // A port type of the tree (?ptp=) lists its ports from axLine_Info into its NodeData; a port link fills the form (q).
    // Save adds one port, or the range snum..enum (i), or updates the port (u); Delete removes it (d). With "selected
    // ports" ticked, Save and Delete apply to the ticked ports of the type (mu, md, lst = node_number;...).
    var curPtp = '', curNode = '', curNum = '', isNew = true;

    function nodeData(ptp) { var h = gEi('hd_' + ptp); return h ? h.nextSibling : null; }

    // a list answer (the port table or <div class="noList">), one port as JSON, or an error message
    function takeAnswer(ptp, text) {
      if (/^\s*</.test(text)) { var d = nodeData(ptp); if (d) d.innerHTML = text; showMsg(''); return true; }
      if (/^\s*\{/.test(text)) { fillForm(JSON.parse(text)); showMsg(''); return true; }
      showMsg(text);
      return false;
    }

    function loadPorts(ptp, chk) {
      gEi('ddl_ptp').value = ptp;
      axRequest('axLine_Info.aspx', 'ptp=' + encodeURIComponent(ptp) + '&chk=' + (chk ? '1' : '0'), function (text) { takeAnswer(ptp, text); });
      return false;
    }

    function cHdChk(box) { loadPorts(box.value, box.checked); }
    function cSelPort(box) { }

    function getInf(a) {
      var s = a.search.substring(1);
      axRequest('axLine_Info.aspx', 'tp=q&' + s, function (text) { takeAnswer(arg(s, 'ptp'), text); });
      return false;
    }

    function fillForm(r) {
      if (!r.ptp) return;
      isNew = false;
      curPtp = r.ptp; curNode = r.node; curNum = r.sdnum;
      gEi('ddl_ptp').value = r.ptp; gEi('ddl_node').value = r.node;
      gEi('tb_snum').value = r.sdnum; gEi('tb_enum').value = '';
      gEi('ddl_use').value = r.use == 'A' ? 'A' : 'X';
      if (r.sysip) gEi('ddl_sysip').value = r.sysip;
      var rr = ((r.rrule || '') + '---').split('');
      gEi('Ddl_TrunRType').value = rr[0]; gEi('Ddl_TrunRType2').value = rr[1];
      if (gEi('Ddl_TrunRType3')) gEi('Ddl_TrunRType3').value = rr[2];
    }

    function cNew() {
      isNew = true; curNum = '';
      gEi('tb_snum').value = ''; gEi('tb_enum').value = ''; gEi('ddl_use').value = 'A';
    }

    function selected(ptp) {
      var d = nodeData(ptp), lst = '';
      if (!d) return '';
      var boxes = d.getElementsByTagName('input');
      for (var i = 0; i < boxes.length; i++) if (boxes[i].checked) lst += boxes[i].id + ';';
      return lst;
    }

    function formParams() {
      var rule = gEi('Ddl_TrunRType').value + gEi('Ddl_TrunRType2').value + (gEi('Ddl_TrunRType3') ? gEi('Ddl_TrunRType3').value : '-');
      return 'ptp=' + enc('ddl_ptp') + '&node=' + enc('ddl_node') + '&use=' + enc('ddl_use') + '&sysip=' + enc('ddl_sysip') +
        '&ivrtp=' + enc('hd_ivrtp') + '&rrule=' + encodeURIComponent(rule);
    }

    function cSave() {
      var ptp = gEi('ddl_ptp').value, p;
      if (gEi('multichk').checked) p = 'tp=mu&lst=' + encodeURIComponent(selected(ptp)) + '&' + formParams();
      else if (isNew) {
        if (gEi('tb_snum').value == '') { alert(NOT_ENTER_EF); return; }
        p = 'tp=i&snum=' + enc('tb_snum') + '&enum=' + enc('tb_enum') + '&' + formParams();
      } else p = 'tp=u&snum=' + encodeURIComponent(curNum) + '&' + formParams();
      axRequest('axLine_Info.aspx', p, function (text) { if (takeAnswer(ptp, text) && isNew) cNew(); });
    }

    function cRemove() {
      var ptp = gEi('ddl_ptp').value, p;
      if (gEi('multichk').checked) p = 'tp=md&ptp=' + encodeURIComponent(ptp) + '&lst=' + encodeURIComponent(selected(ptp));
      else if (!isNew) p = 'tp=d&ptp=' + encodeURIComponent(curPtp) + '&node=' + encodeURIComponent(curNode) + '&snum=' + encodeURIComponent(curNum);
      else return;
      if (!confirm(DEL_CONFIRM)) return;
      axRequest('axLine_Info.aspx', p, function (text) { if (takeAnswer(ptp, text)) cNew(); });
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return loadPorts(arg(this.search.substring(1), 'ptp'), false); };
      gEi('ddl_node').disabled = false;
    };
  </script>
</head>
<body>
  <form id="frmLine" runat="server">
    <input type="hidden" id="hd_ivrtp" runat="server" />
    <table>
      <tr>
        <td valign="top"><h4>Ports</h4><asp:PlaceHolder ID="phList" runat="server" /><span id="pnIndicator" runat="server"></span></td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server">Port</span></h4>
          <table>
            <tr><td><asp:Literal ID="ltl_type" runat="server" Text="Type" /></td><td><asp:DropDownList ID="ddl_ptp" runat="server" /></td></tr>
            <tr><td>Node</td>
              <td><asp:DropDownList ID="ddl_node" runat="server">
                <asp:ListItem Value="1" /><asp:ListItem Value="2" /><asp:ListItem Value="3" /><asp:ListItem Value="4" />
              </asp:DropDownList></td></tr>
            <tr><td><asp:Literal ID="ltl_portno" runat="server" /></td>
              <td><asp:TextBox ID="tb_snum" runat="server" MaxLength="8" /> - <asp:TextBox ID="tb_enum" runat="server" MaxLength="8" /></td></tr>
            <tr><td><asp:Literal ID="ltl_usechk" runat="server" /></td>
              <td><asp:DropDownList ID="ddl_use" runat="server"><asp:ListItem Value="A" Text="Yes" /><asp:ListItem Value="X" Text="No" /></asp:DropDownList></td></tr>
            <tr><td><asp:Literal ID="ltl_sysname" runat="server" /></td><td><asp:DropDownList ID="ddl_sysip" runat="server" /></td></tr>
            <tr><td>Trunk routing</td>
              <td><asp:DropDownList ID="Ddl_TrunRType" runat="server" /><asp:DropDownList ID="Ddl_TrunRType2" runat="server" /><asp:DropDownList ID="Ddl_TrunRType3" runat="server" /></td></tr>
            <tr><td>Device / group</td><td><asp:TextBox ID="Edt_SDevice" runat="server" /> <asp:TextBox ID="Edt_Group" runat="server" /></td></tr>
            <tr><td></td><td><input type="checkbox" id="multichk" runat="server" /> selected ports</td></tr>
          </table>
          <input type="button" value="New" onclick="cNew();" />
          <asp:Button ID="Btn_Save" runat="server" />
          <asp:Button ID="Btn_Delete" runat="server" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
