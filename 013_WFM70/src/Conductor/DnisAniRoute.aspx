<%@ Page Language="C#" AutoEventWireup="false" Inherits="WFM70.Conductor.DnisAniRoute" %>
<!DOCTYPE html>
<html>
<head>
  <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
  <title>DID / CLI Routing</title>
  <script type="text/javascript">
    // DID or CLI routing: a node of the tree (?rtp=D / ?rtp=A) sets the kind of number of the form; the destination is
    // a split (hd_gid, first the default split hd_dgid "name^area:group:split"), an agent or a phone number. The site
    // has no endpoint that stores these routes, so Save and Delete only check the form and say so.

    function selKind(a) {
      gEi('ddl_rtp').value = arg(a.search.substring(1), 'rtp');
      gEi('sp_OptTitle').innerHTML = a.innerHTML;
      return false;
    }

    function cSave() {
      if (gEi('tb_num').value == '') { alert(NOT_ENTER_DNISANI); return; }
      if (gEi('tb_sdt').value > gEi('tb_edt').value && gEi('tb_edt').value != '') { alert(INVALID_TERM_SET); return; }
      showMsg('DID / CLI routing is not stored by this site.');
    }

    function cRemove() { showMsg('DID / CLI routing is not stored by this site.'); }

    window.onload = function () {
      var links = gEi('dhtmlTree').getElementsByTagName('a');
      for (var i = 0; i < links.length; i++) links[i].onclick = function () { return selKind(this); };
      var d = gEi('hd_dgid').value.split('^');
      if (d.length == 2) { gEi('hd_gid').value = d[1]; gEi('tb_dest').value = d[0]; }
    };
  </script>
</head>
<body>
  <form id="frmDnisAni" runat="server">
    <input type="hidden" id="hd_gid" runat="server" />
    <input type="hidden" id="hd_dgid" runat="server" />
    <table>
      <tr>
        <td valign="top"><asp:PlaceHolder ID="phList" runat="server" /></td>
        <td valign="top">
          <h4><span id="sp_OptTitle" runat="server"></span></h4>
          <table>
            <tr><td><asp:Literal ID="ltl_route" runat="server" /></td>
              <td><asp:DropDownList ID="ddl_rtp" runat="server"><asp:ListItem Value="D" Text="DID" /><asp:ListItem Value="A" Text="CLI" /></asp:DropDownList></td></tr>
            <tr><td><asp:Literal ID="ltl_type" runat="server" /></td><td><asp:TextBox ID="tb_num" runat="server" MaxLength="20" /></td></tr>
            <tr><td></td><td><asp:CheckBox ID="chk_use" runat="server" /></td></tr>
            <tr><td>Applies</td>
              <td><asp:DropDownList ID="ddl_atp" runat="server">
                <asp:ListItem Value="D" Text="Every day" /><asp:ListItem Value="S" Text="On a date" /><asp:ListItem Value="T" Text="From / to" />
              </asp:DropDownList></td></tr>
            <tr><td>Date</td><td><asp:TextBox ID="tb_specdt" runat="server" MaxLength="10" /></td></tr>
            <tr><td>From / to</td><td><asp:TextBox ID="tb_sdt" runat="server" MaxLength="10" /> - <asp:TextBox ID="tb_edt" runat="server" MaxLength="10" /></td></tr>
            <tr><td>Start time</td>
              <td><asp:TextBox ID="tb_stm_hour" runat="server" MaxLength="2" />:<asp:TextBox ID="tb_stm_min" runat="server" MaxLength="2" />
                <asp:DropDownList ID="ddl_stmode" runat="server"><asp:ListItem Value="AM" /><asp:ListItem Value="PM" /></asp:DropDownList></td></tr>
            <tr><td>End time</td>
              <td><asp:TextBox ID="tb_etm_hour" runat="server" MaxLength="2" />:<asp:TextBox ID="tb_etm_min" runat="server" MaxLength="2" />
                <asp:DropDownList ID="ddl_etmode" runat="server"><asp:ListItem Value="AM" /><asp:ListItem Value="PM" /></asp:DropDownList></td></tr>
            <tr><td>Greeting message</td><td><asp:CheckBox ID="chk_muse" runat="server" /><asp:DropDownList ID="ddl_mid" runat="server" /></td></tr>
            <tr><td>VIP level</td>
              <td><asp:CheckBox ID="chk_useviplvl" runat="server" />
                <asp:DropDownList ID="ddl_viplevel" runat="server">
                  <asp:ListItem Value="1" /><asp:ListItem Value="2" /><asp:ListItem Value="3" /><asp:ListItem Value="4" /><asp:ListItem Value="5" />
                </asp:DropDownList></td></tr>
            <tr><td>Route to</td>
              <td><asp:DropDownList ID="ddl_ttp" runat="server">
                <asp:ListItem Value="G" Text="Split" /><asp:ListItem Value="U" Text="Agent" /><asp:ListItem Value="T" Text="Phone number" />
              </asp:DropDownList>
                <asp:TextBox ID="tb_dest" runat="server" /><asp:DropDownList ID="ddl_dstagt" runat="server" /></td></tr>
          </table>
          <asp:Button ID="Btn_Save" runat="server" />
          <asp:Button ID="Btn_Delete" runat="server" />
          <div id="dvMsg"><asp:Literal ID="Literal_Msg" runat="server" /></div>
        </td>
      </tr>
    </table>
  </form>
</body>
</html>
