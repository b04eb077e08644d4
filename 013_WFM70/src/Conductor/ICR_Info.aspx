<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.ICR_Info" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>System Parameters</title>
  <script type="text/javascript">
    // A parameter of the list (?key=, with &node= for the non-trunk route) is read from axICR_Info_cs as JSON into the
    // form; Save (tp=u) stores it and answers the stored values as JSON, which go back into the list item (the queue
    // overflow's list is read again); else a message.
    var curKey = '', curNode = '', curItem = null;

    function selKey(a) {
      var s = a.search.substring(1);
      curItem = a;
      axRequest('axICR_Info_cs.aspx', s, function (text) {
        if (!/^\s*\{/.test(text)) { showMsg(text); return; }
        var r = JSON.parse(text);
        curKey = r.key || arg(s, 'key'); curNode = r.node || arg(s, 'node');
        gEi('ddl_key').value = curKey;
        gEi('chk_use').checked = r.use == 'Y';
        gEi('tb_val').value = r.val || '';
        gEi('tb_desc').value = r.desc || '';
        gEi('tb_oftrg').value = curKey == 'DEFAULTGROUP' ? (r.code || '').replace(/;/g, ':') : (r.oftrg || '');
        if (r.oftp) gEi('ddl_oftp').value = r.oftp == 'G' ? 'G' : 'T';
        if (r.priority) gEi('ddl_priority').value = r.priority;
        if (r.node) gEi('ddl_node').value = r.node;
        if (r.rrule) {
          var rr = (r.rrule + '---').split('');
          gEi('ddl_1Route').value = rr[0]; gEi('ddl_2Route').value = rr[1];
          if (gEi('ddl_3Route')) gEi('ddl_3Route').value = rr[2];
        }
        showMsg('');
      });
      return false;
    }

    function cSave() {
      var key = gEi('ddl_key').value;
      if (!key) return;
      var p = 'tp=u&key=' + encodeURIComponent(key) + '&use=' + (gEi('chk_use').checked ? 'Y' : 'N') + '&val=' + enc('tb_val') +
        '&desc=' + enc('tb_desc');
      if (key == 'DEFAULTGROUP') p += '&gid=' + enc('tb_oftrg');
      if (key == 'EMERGENCYRECORD') p += '&sysip=' + enc('ddl_sysip');
      if (key == 'IVROVERFLOW')
        p += '&oftp=' + enc('ddl_oftp') + '&priority=' + enc('ddl_priority') + '&gid=' + enc('tb_oftrg') + '&oftrg=' + enc('tb_oftrg');
      if (key == 'NON_TRK_ROUTE')
        p += '&node=' + enc('ddl_node') + '&pnode=' + encodeURIComponent(key == curKey ? curNode : gEi('ddl_node').value) +
          '&rrule=' + encodeURIComponent(gEi('ddl_1Route').value + gEi('ddl_2Route').value + (gEi('ddl_3Route') ? gEi('ddl_3Route').value : '-'));
      axRequest('axICR_Info_cs.aspx', p, function (text) {
        if (!/^\s*\{/.test(text)) { showMsg(text); return; }
        // the queue overflow's item shows its target's group name, which only the page reads: the list is read again
        if (key == 'IVROVERFLOW') { location.reload(); return; }
        var r = JSON.parse(text);
        if (curItem && key == curKey) {
          curItem.className = r.use || curItem.className;
          var span = curItem.nextSibling;
          if (span && span.tagName == 'SPAN') span.innerHTML = ': ' + (r.val || r.desc || r.oftrg || '');
        }
        if (key == 'NON_TRK_ROUTE') curNode = r.node;
        showMsg('Saved.');
      });
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selKey(this); };
    };
  </script>
</head>
<body>
  <form id="frmIcr" runat="server">
    <input type="hidden" id="hd_ivrtp" runat="server" />
    <table>
      <tr>
        <td valign="top"><h4>System Parameters</h4><asp:PlaceHolder ID="phList" runat="server" /></td>
        <td valign="top">
          <table>
            <tr><td><asp:Label ID="Label3" runat="server" Text="Parameter" /></td><td><asp:DropDownList ID="ddl_key" runat="server" /></td></tr>
            <tr><td></td><td><asp:CheckBox ID="chk_use" runat="server" /></td></tr>
            <tr><td><asp:Label ID="Label4" runat="server" Text="Value" /></td>
              <td><asp:TextBox ID="tb_val" runat="server" /><asp:DropDownList ID="ddl_value" runat="server" /> <span id="lb_unit" runat="server"></span></td></tr>
            <tr><td><span id="remark" runat="server">Remark</span></td><td><asp:TextBox ID="tb_desc" runat="server" /></td></tr>
            <tr><td>Target (area:group:split or phone)</td>
              <td><asp:DropDownList ID="ddl_oftp" runat="server"><asp:ListItem Value="G" /><asp:ListItem Value="T" /></asp:DropDownList>
                <asp:TextBox ID="tb_oftrg" runat="server" /><input type="hidden" id="hd_oftrg" runat="server" /></td></tr>
            <tr><td>Priority</td>
              <td><asp:DropDownList ID="ddl_priority" runat="server">
                <asp:ListItem Value="V" Text="Queue Msg." /><asp:ListItem Value="I" Text="Greeting Msg." />
              </asp:DropDownList></td></tr>
            <tr><td>Call recorder</td><td><asp:DropDownList ID="ddl_sysip" runat="server" /><asp:TextBox ID="tb_sysip" runat="server" Visible="false" /></td></tr>
            <tr><td>Node</td>
              <td><asp:DropDownList ID="ddl_node" runat="server">
                <asp:ListItem Value="1" /><asp:ListItem Value="2" /><asp:ListItem Value="3" /><asp:ListItem Value="4" />
              </asp:DropDownList></td></tr>
            <tr><td>Route</td>
              <td><asp:DropDownList ID="ddl_1Route" runat="server" /><asp:DropDownList ID="ddl_2Route" runat="server" /><asp:DropDownList ID="ddl_3Route" runat="server" /></td></tr>
          </table>
          <asp:Button ID="Btn_Save" runat="server" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
