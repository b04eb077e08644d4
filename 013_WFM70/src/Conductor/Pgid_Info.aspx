<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.PGID_Info" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Divisions and Groups</title>
  <script type="text/javascript">
    // Divisions (axArea_Info), their groups (axPGID_Info, ds) and the groups' splits (axSGID_Info, ds/gp).
    // A link of a list fills the form (q); Save adds (i) or updates (u) what the form holds, Delete removes it (d).
    // A list answer (HTML) goes back into its list, a record (JSON) into the form, anything else is a message.
    var cur = { kind: 'area', ds: '', gp: '', sp: '', isNew: true };
    var pages = { area: 'axArea_Info.aspx', group: 'axPGID_Info.aspx', split: 'axSGID_Info.aspx' };
    var lists = { area: 'dvAreas', group: 'dvGroups', split: 'dvSplits' };

    function setKind(kind, isNew) {
      cur.kind = kind; cur.isNew = isNew;
      gEi('sp_kind').innerHTML = (isNew ? 'New ' : '') + { area: 'division', group: 'group', split: 'split' }[kind];
      gEi('trDesc').style.display = kind == 'area' ? '' : 'none';
      gEi('tbSplit').style.display = kind == 'split' ? '' : 'none';
    }

    function takeAnswer(kind, text) {
      if (/^\s*</.test(text)) { gEi(lists[kind]).innerHTML = text; showMsg(''); return true; }
      if (/^\s*\{/.test(text)) {
        var r = JSON.parse(text);
        if (kind == 'split') { if (r.result != 'SUCC') showMsg(r.result); else showMsg(''); fillSplit(r.info); }
        else { fillForm(kind, r); showMsg(''); }
        return true;
      }
      showMsg(text);
      return false;
    }

    function loadList(kind) {
      var p = kind == 'group' ? 'ds=' + encodeURIComponent(cur.ds)
        : kind == 'split' ? 'ds=' + encodeURIComponent(cur.ds) + '&gp=' + encodeURIComponent(cur.gp) : '';
      axRequest(pages[kind], p, function (text) { takeAnswer(kind, text); });
    }

    function selArea(ds) {
      cur.ds = ds; cur.gp = ''; gEi('dvSplits').innerHTML = '';
      loadList('group');
      return false;
    }

    // the links of the lists: ?id= (division), ?ds=&gp= (group), ?ds=&gp=&sp= (split)
    function getInf(a) {
      var s = a.search.substring(1);
      if (arg(s, 'sp')) {
        cur.ds = arg(s, 'ds'); cur.gp = arg(s, 'gp');
        axRequest(pages.split, 'tp=q&' + s, function (text) { takeAnswer('split', text); });
      } else if (arg(s, 'gp')) {
        cur.ds = arg(s, 'ds'); cur.gp = arg(s, 'gp');
        axRequest(pages.group, 'tp=q&' + s, function (text) { takeAnswer('group', text); });
        loadList('split');
      } else {
        selArea(arg(s, 'id'));
        axRequest(pages.area, 'tp=q&' + s, function (text) { takeAnswer('area', text); });
      }
      return false;
    }

    function fillForm(kind, r) {
      if (kind == 'area') { if (!r.id) return; cur.ds = r.id; gEi('tb_desc').value = r.desc; }
      else { if (!r.gp) return; cur.ds = r.ds; cur.gp = r.gp; }
      setKind(kind, false);
      gEi('tb_name').value = r.name;
    }

    function fillSplit(r) {
      if (!r.sp) return;
      cur.sp = r.sp;
      setKind('split', false);
      gEi('tb_name').value = r.name;
      gEi('chk_spuse').checked = r.use == 'Y';
      gEi('sel_io').value = r.io;
      gEi('tb_qatime').value = r.qatime; gEi('tb_wutime').value = r.wutime; gEi('tb_sctime').value = r.sctime;
      gEi('chk_cuse').checked = r.cuse == 'Y';
      gEi('chk_ofuse').checked = r.ofuse == 'Y';
      gEi('sel_oftype').value = r.oftype == 'T' ? 'T' : 'G';
      gEi('tb_ofdest').value = r.ofdest; gEi('tb_oftime').value = r.oftime;
    }

    function cNew(kind) {
      if (kind == 'group' && !cur.ds) { alert('Select a division first.'); return; }
      if (kind == 'split' && !cur.gp) { alert('Select a group first.'); return; }
      setKind(kind, true);
      gEi('tb_name').value = ''; gEi('tb_desc').value = '';
      gEi('chk_spuse').checked = true; gEi('chk_cuse').checked = false; gEi('chk_ofuse').checked = false;
      gEi('tb_qatime').value = '30'; gEi('tb_wutime').value = '10'; gEi('tb_sctime').value = '0';
      gEi('tb_ofdest').value = ''; gEi('tb_oftime').value = '120';
    }

    function keys(kind) {
      if (kind == 'area') return 'id=' + encodeURIComponent(cur.ds);
      var k = 'ds=' + encodeURIComponent(cur.ds) + '&gp=' + encodeURIComponent(cur.gp);
      return kind == 'split' ? k + '&sp=' + encodeURIComponent(cur.sp) : k;
    }

    function formParams(kind) {
      var p = 'name=' + enc('tb_name');
      if (kind == 'area') p += '&desc=' + enc('tb_desc');
      if (kind == 'split')
        p += '&use=' + (gEi('chk_spuse').checked ? 'Y' : 'N') + '&io=' + enc('sel_io') + '&qatime=' + enc('tb_qatime') +
          '&wutime=' + enc('tb_wutime') + '&sctime=' + enc('tb_sctime') + '&cuse=' + (gEi('chk_cuse').checked ? 'Y' : 'N') +
          '&ofuse=' + (gEi('chk_ofuse').checked ? 'Y' : 'N') + '&oftype=' + enc('sel_oftype') + '&ofdest=' + enc('tb_ofdest') +
          '&oftime=' + enc('tb_oftime');
      return p;
    }

    function cSave() {
      var kind = cur.kind, isNew = cur.isNew;
      if (gEi('tb_name').value == '') { alert(NOT_ENTER_EF); return; }
      var p = 'tp=' + (isNew ? 'i' : 'u') + '&' + (isNew && kind == 'area' ? '' : keys(kind) + '&') + formParams(kind);
      axRequest(pages[kind], p, function (text) {
        if (takeAnswer(kind, text)) { if (isNew) cNew(kind); else loadList(kind); }
      });
    }

    function cRemove() {
      var kind = cur.kind;
      if (cur.isNew || !confirm(DEL_CONFIRM)) return;
      axRequest(pages[kind], 'tp=d&' + keys(kind), function (text) {
        if (takeAnswer(kind, text)) cNew(kind);
      });
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selArea(arg(this.search.substring(1), 'ds')); };
      setKind('area', true);
      loadList('area');
    };
  </script>
</head>
<body>
  <form id="frmPgid" runat="server">
    <table>
      <tr>
        <td valign="top">
          <h4><asp:Literal ID="ltl_title" runat="server" Text="Divisions" /></h4>
          <asp:PlaceHolder ID="phList" runat="server" />
        </td>
        <td valign="top">
          <h4>Divisions</h4><div id="dvAreas"></div>
          <h4>Groups</h4><div id="dvGroups"></div>
          <h4>Splits</h4><div id="dvSplits"></div>
        </td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server"></span> <span id="sp_kind"></span></h4>
          <table>
            <tr><td><asp:Literal ID="ltl_groupname" runat="server" /></td><td><asp:TextBox ID="tb_name" runat="server" MaxLength="50" /></td></tr>
            <tr id="trDesc"><td>Remark</td><td><input type="text" id="tb_desc" maxlength="200" /></td></tr>
          </table>
          <table id="tbSplit">
            <tr><td>Use</td><td><input type="checkbox" id="chk_spuse" checked="checked" /></td></tr>
            <tr><td>In/Out</td><td><select id="sel_io"><option value="I">Inbound</option><option value="O">Outbound</option></select></td></tr>
            <tr><td>Time until queued (sec)</td><td><input type="text" id="tb_qatime" value="30" /></td></tr>
            <tr><td>Wrap-up time (sec)</td><td><input type="text" id="tb_wutime" value="10" /></td></tr>
            <tr><td>Short call time (sec)</td><td><input type="text" id="tb_sctime" value="0" /></td></tr>
            <tr><td>Completion codes</td><td><input type="checkbox" id="chk_cuse" /></td></tr>
            <tr><td>Overflow</td><td><input type="checkbox" id="chk_ofuse" />
              <select id="sel_oftype"><option value="G">to split (area:group:split)</option><option value="T">to phone number</option></select>
              <input type="text" id="tb_ofdest" /></td></tr>
            <tr><td>Overflow after (sec)</td><td><input type="text" id="tb_oftime" value="120" /></td></tr>
          </table>
          <input type="button" value="New division" onclick="cNew('area');" />
          <input type="button" value="New group" onclick="cNew('group');" />
          <input type="button" value="New split" onclick="cNew('split');" />
          <asp:Button ID="Btn_Save" runat="server" />
          <asp:Button ID="Btn_Delete" runat="server" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
