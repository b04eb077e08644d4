/*
 * Prepares a page for configuring call routing by DID number and by caller ID number. On every
 * request Page_Load clears the message literal, tags the three date text boxes with the current
 * date format, and binds the Save and Delete buttons to the client functions cSave and cRemove. On
 * the first request only, it builds a fixed two-entry routing tree, fills the greeting message
 * list MS00 to MS99, loads the agent list and the default group, and sets the captions. The
 * default group is passed to the page in hd_dgid as a name and an area:primary:second id joined by
 * ^.
 */
using System;
using System.Data.SqlClient;
using System.Text;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

using WFM70.Lib;


namespace WFM70.Conductor
{
    public class DnisAniRoute : ConBasePage
    {
        protected PlaceHolder phList;
        protected CheckBox chk_use;
        protected Literal ltl_route;
        protected DropDownList ddl_rtp;
        protected Button Btn_Save;
        protected Button Btn_Delete;
        protected Literal ltl_type;
        protected TextBox tb_num;
        protected DropDownList ddl_atp;
        protected TextBox tb_specdt;
        protected TextBox tb_edt;
        protected TextBox tb_sdt;
        protected TextBox tb_etm_hour;
        protected TextBox tb_stm_hour;
        protected TextBox tb_etm_min;
        protected TextBox tb_stm_min;
        protected DropDownList ddl_stmode;
        protected DropDownList ddl_etmode;
        protected DropDownList ddl_ttp;
        protected CheckBox chk_muse;
        protected DropDownList ddl_mid;
        protected CheckBox chk_useviplvl;
        protected DropDownList ddl_viplevel;
        protected Literal Literal_Msg;
        protected HtmlGenericControl sp_OptTitle;
        protected HtmlInputHidden hd_gid;
        protected HtmlInputHidden hd_dgid;
        protected TextBox tb_dest;
        protected DropDownList ddl_dstagt;

        private StringManager m_sManager;

        private void Page_Load(object sender, System.EventArgs e)
        {
            // Cleared at the start of every request, postbacks included, so a message from an
            // earlier request is not shown again.
            this.Literal_Msg.Text = "";
            m_sManager = this.StrManager;

            // The date format goes into each date box's lang attribute on every request, so it is
            // present after postbacks too.
            String sDateType = this.DateType;
            this.tb_specdt.Attributes.Add("lang", sDateType);
            this.tb_sdt.Attributes.Add("lang", sDateType);
            this.tb_edt.Attributes.Add("lang", sDateType);
            
            if(!this.Page.IsPostBack)
            {
                this.ShowDnisAniInfo();
                this.FillGreetingMsgID();
                this.SetAgentsNDefSplit();
                this.TranslateCaptioin();
            }

            // Because the handler returns false, the button's own submit is cancelled and saving
            // or deleting is left to the client-side functions.
            this.Btn_Save.Attributes.Add("onclick", "cSave(); return false;");
            this.Btn_Delete.Attributes.Add("onclick", "cRemove(); return false;");
        }

        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }

        private void InitializeComponent()
        {
            this.Load += new System.EventHandler(this.Page_Load);
        }

        private void ShowDnisAniInfo()
        {
            String tcenter = this.CurCenter;            
            String cs = this.ConnectString;

            StringBuilder sb = new StringBuilder();

            sb.Append("<div id=\"dvTree\">");
            sb.Append("<div id=\"treeHeader\">");
            sb.Append("<h4 class=\"sp_OptTitle\">Routing List</h4>");
            sb.Append("</div>");
            sb.Append("<ul id=\"dhtmlTree\">");

            // Both tree entries are fixed: each links back to this page with rtp=D for DID routing
            // or rtp=A for caller ID routing.
            sb.Append("<li class=\"leaf\"><a href=\"?rtp=D\" class=\"lbDivision\">DID Number Routing</a><div class=\"NodeData\"></div></li>");
            sb.Append("<li class=\"leaf\"><a href=\"?rtp=A\" class=\"lbDivision\">CLI (Caller ID) Number Routing</a><div class=\"NodeData\"></div></li>");
            
            sb.Append("</ul></div>");

            LiteralControl sli = new LiteralControl(sb.ToString());
            this.phList.Controls.Add(sli);
        }

        private void CheckIsAvailable()
        {
        }

        /// <summary>
        /// 그릴팅 메시지 번호 콤보 리스트 구성
        /// </summary>
        private void FillGreetingMsgID()
        {
            string stmsg = "";
            // Adds 100 items, from i = 0 to 99, formatted to two digits. For example, 0 gives
            // MS00, 7 gives MS07 and 99 gives MS99, with the same string used as both text and
            // value.
            for(int i=0; i<100; i++)
            {
                stmsg = string.Format("MS{0:00}", i);
                ListItem li = new ListItem(stmsg, stmsg);
                this.ddl_mid.Items.Add(li);
            }
        }

        private void TranslateCaptioin()        
        {
            this.ltl_type.Text = "Number";
            this.ltl_route.Text = "Route by:";

            Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");
            chk_use.Text = m_sManager.GetStringRes("Word_Use");
            Btn_Delete.Text = m_sManager.GetStringRes("Btn_Delete");
        }

        private void SetAgentsNDefSplit()
        {
            // Clearing first keeps a repeated call from duplicating the agent entries.
            this.ddl_dstagt.Items.Clear();

            String cs = this.ConnectString;

            // Two statements run as one batch and are read in order. The first returns agents
            // whose skill, with NULL treated as 000, is neither 999 nor 888, sorted by name. The
            // second returns the group whose center, area, primary and second ids, joined
            // together, equal the DEFAULTGROUP value in SMC_INI, with its id built as
            // area:primary:second.
            String sQry =
@"
SELECT AGENT_ID, AGENT_NAME FROM SMC_AGENT_INFO WHERE ISNULL(AGENT_SKILL,'000') NOT IN ('999','888') ORDER BY AGENT_NAME

SELECT B.GROUP_NAME, B.AREA_CODE+':'+B.PRIMARY_GID+':'+B.SECOND_GID GID
FROM SMC_INI A, SMC_AGENT_GROUP_INFO B
WHERE A.KEYWORD = 'DEFAULTGROUP' AND A.VALUE = B.CENTER_ID+B.AREA_CODE+B.PRIMARY_GID+B.SECOND_GID";

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(cs, sQry))
            {
                ListItem li = null;

                String sAgentId = "";
                String sAgentNm = "";
                
                while (dr.Read())
                {
                    li = new ListItem();
                    sAgentId = dr["AGENT_ID"].ToString();
                    sAgentNm = dr["AGENT_NAME"].ToString();

                    li.Text = sAgentNm;
                    li.Value = sAgentId;
                    // The tooltip shows the agent id, since only the name is visible in the list.
                    li.Attributes.Add("title", "ID: " + sAgentId);

                    this.ddl_dstagt.Items.Add(li);
                }

                // Moves to the default-group result set; this can only happen after the agent rows
                // have been read to the end.
                dr.NextResult();

                // Only the first matching group row is used; if there is none, hd_dgid is left
                // unchanged.
                if (dr.Read())
                {
                    String gname = dr["GROUP_NAME"].ToString();
                    String gid = dr["GID"].ToString();
                    // For example, a group named Sales with area 01, primary 10 and second 20
                    // gives Sales^01:10:20.
                    hd_dgid.Value = gname + "^" + gid;
                }
            }
        }
    }
}
