<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.Monitoring" %>
<%@ Register TagPrefix="uc" TagName="FolderTree" Src="UserContorl/FolderTree.ascx" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>Monitoring</title>
  <script type="text/javascript">
    // Every 5 seconds the wallboard figures come from axMonitoring (the server's and each split's, as JSON) and
    // the waiting calls by split are charted by axChart (an image of OWC_Handler.ashx). A split of the tree
    // lists its agents from AxGroupAgt.ashx; an agent's ID opens dvAgtFunc: today's calls (axAgent_Trace, also as
    // an Excel download) and today's results (GroupAgent_Result).
    var curAgent = '';

    function cell(row, text) { var td = row.insertCell(-1); td.appendChild(document.createTextNode(text)); }

    function takeBoard(text) {
      if (!/^\s*\{/.test(text)) { gEi('dvBoard').innerHTML = ''; gEi('dvBoard').appendChild(document.createTextNode(text)); return; }
      var d = JSON.parse(text).Data, t = document.createElement('table'), r, i, j, names = [], vals = [];
      t.className = 'list'; t.border = 1;
      r = t.insertRow(-1);
      cell(r, 'Server'); cell(r, d.Server.WaitTime); cell(r, d.Server.AnsRate); cell(r, d.Server.WaitCalls); cell(r, d.Server.LoginCnt); cell(r, d.Server.SvcLvl);
      for (i = 0; i < d.Splits.length; i++) {
        r = t.insertRow(-1);
        cell(r, d.Splits[i].GID);
        for (j = 0; j < d.Splits[i].Val.length; j++) cell(r, d.Splits[i].Val[j]);
        if (d.Splits[i].GID != '') { names.push(d.Splits[i].GID); vals.push(d.Splits[i].Val[1] || '0'); }
      }
      gEi('dvBoard').innerHTML = ''; gEi('dvBoard').appendChild(t);
      if (names.length > 0)
        axRequest('axChart.aspx', 'tp=5&nm=' + encodeURIComponent(names.join(';')) + '&val=' + encodeURIComponent(vals.join(';')), function (src) {
          if (/^ERROR/.test(src)) gEi('dvChart').innerHTML = src; else gEi('dvChart').innerHTML = '<img src="' + src + '" alt="Wait Call by Split" />';
        });
    }

    function poll() { axRequest('axMonitoring.aspx', 'svl=5', takeBoard); }

    function selSplit(a) {
      gEi('sp_split').innerHTML = a.title;
      axRequest('AxGroupAgt.ashx', 'sts=%25&gid=' + encodeURIComponent(a.id.replace(/:/g, ';')), function (text) { gEi('dvAgents').innerHTML = text; });
      return false;
    }

    // an agent's ID link, its id "agent:tel:pcless"
    function showPop() {
      var ev = window.event, a = ev ? (ev.target || ev.srcElement) : null;
      if (!a || !a.id) return;
      curAgent = a.id.split(':')[0];
      gEi('sp_agent').innerHTML = ''; gEi('sp_agent').appendChild(document.createTextNode(curAgent));
      gEi('dvTrace').innerHTML = '';
      gEi('dvAgtFunc').style.display = '';
    }

    function traceParams() { return 'id=' + encodeURIComponent(curAgent) + '&sdt=' + dayText(0).replace(/-/g, '') + '&ctp=0'; }
    function cTrace() { axRequest('axAgent_Trace.aspx', traceParams(), function (text) { gEi('dvTrace').innerHTML = text; }); }
    function cTraceXl() { location.href = 'axAgent_Trace.aspx?toxl=xl&' + traceParams(); }
    function cResult() { window.open('GroupAgent_Result.aspx?aid=' + encodeURIComponent(curAgent), 'agtresult', 'width=420,height=420'); }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selSplit(this); };
      poll();
      setInterval(poll, 5000);
    };
  </script>
</head>
<body>
  <form id="frmMonitoring" runat="server">
    <table>
      <tr>
        <td valign="top"><uc:FolderTree ID="uftList" runat="server" /></td>
        <td valign="top">
          <div id="dvBoard"></div>
          <div id="dvChart"></div>
          <h4>Calls today</h4>
          <img id="imgChart" runat="server" alt="" />
          <h4 id="sp_split"></h4>
          <div id="dvAgents"></div>
          <div id="dvAgtFunc" style="display:none">
            <h4 id="sp_agent"></h4>
            <input type="button" value="Calls today" onclick="cTrace();" />
            <input type="button" value="Excel" onclick="cTraceXl();" />
            <input type="button" value="Results" onclick="cResult();" />
            <div id="dvTrace"></div>
          </div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
