<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.PclessAgentCtl" %>
<%@ Register TagPrefix="uc" TagName="FolderTree" Src="UserContorl/FolderTree.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>PC-less Agent Control</title>
  <script type="text/javascript">
    // A split of the tree lists its PC-less agents (axPclessAgentCtl tp=s). An agent's status opens dv_bktype:
    // Login waits for the server's answer (AxPacketWork cls=po, PLI), the other states go through tp=STS;
    // its wrap-up time opens dv_wuptime (tp=WTM). Each answer brings the agent's status back as JSON.
    var curSplit = null;

    function selSplit(a) {
      curSplit = a.search.substring(1);
      gEi('sp_split').innerHTML = a.title;
      cQuery();
      return false;
    }

    function cQuery() {
      axRequest('axPclessAgentCtl.aspx', 'tp=s&' + curSplit, function (text) { gEi('dvList').innerHTML = text; });
    }

    function ppSts(a, aid, sts) {
      gEi('hdn_addinfo').value = aid;
      gEi('dv_wuptime').style.display = 'none'; gEi('dv_bktype').style.display = '';
      return false;
    }

    function ppWtm(a, aid) {
      gEi('hdn_addinfo').value = aid;
      gEi('tb_wuptime').value = parseInt(a.innerHTML, 10) || 0;
      gEi('dv_bktype').style.display = 'none'; gEi('dv_wuptime').style.display = '';
      return false;
    }

    // {result, sts, wtime}: the agent's status and wrap-up time after the change, or the error in result
    function takeAgent(aid, text) {
      if (!/^\s*\{/.test(text)) { showMsg(text); return; }
      var r = JSON.parse(text);
      if (r.result != 'SUCC') { showMsg(r.result); return; }
      var s = gEi('slnk_' + aid), w = gEi('wlnk_' + aid);
      if (s) s.innerHTML = r.sts;
      if (w) w.innerHTML = r.wtime;
      gEi('dv_bktype').style.display = 'none'; gEi('dv_wuptime').style.display = 'none';
    }

    function cSave(type) {
      var aid = gEi('hdn_addinfo').value, state = gEi('ddl_state').value;
      if (aid == '') return;
      showMsg('');
      if (type == 'STS' && state == 'I') {
        axRequest('AxPacketWork.aspx', 'cls=po&cmd=I&an=' + encodeURIComponent(aid.replace(';', ':')), function (text) {
          if (text != 'SUCC') showMsg(text);
          axRequest('axPclessAgentCtl.aspx', 'tp=q&id=' + encodeURIComponent(aid), function (t) { takeAgent(aid, t); });
        });
      } else if (type == 'STS') {
        axRequest('axPclessAgentCtl.aspx', 'tp=STS&stp=' + encodeURIComponent(state) + '&id=' + encodeURIComponent(aid), function (t) { takeAgent(aid, t); });
      } else {
        axRequest('axPclessAgentCtl.aspx', 'tp=WTM&pm=' + enc('tb_wuptime') + '&id=' + encodeURIComponent(aid), function (t) { takeAgent(aid, t); });
      }
    }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSplit(this); };
    };
  </script>
</head>
<body>
  <form id="frmPcless" runat="server">
    <input type="hidden" id="hdn_addinfo" runat="server" />
    <table>
      <tr>
        <td valign="top"><uc:FolderTree ID="uftList" runat="server" /></td>
        <td valign="top">
          <h4 id="sp_split"></h4>
          <div id="dvList"></div>
          <div id="dv_bktype" style="display:none">
            <asp:DropDownList ID="ddl_state" runat="server" />
            <asp:Button ID="btn_acbk" runat="server" Text="Apply" />
          </div>
          <div id="dv_wuptime" style="display:none">
            <asp:TextBox ID="tb_wuptime" runat="server" Columns="4" /> sec
            <asp:Button ID="btn_actwt" runat="server" Text="Apply" />
          </div>
          <div id="dvMsg"></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
