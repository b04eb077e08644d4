/*
 * Prepares the supervisor account page on its first request: a supervisor-level dropdown filled
 * from the database, a fixed two-node tree of account kinds, and localized captions. The string
 * manager from the base page is stored first, because both the level list and the captions read
 * from it. Save, delete and password reset go to client functions; the server page only renders
 * the form.
 */
using System;
namespace WFM70.Conductor
{
    using System.Web;
    using System.Web.UI;
    using System.Web.UI.WebControls;
    using System.Web.UI.HtmlControls;
    using System.Web.Security;
    using WFM70.Lib;
    using System.Data.SqlClient;
    using System.Text;

    /// <summary>
    /// Manager_Info에 대한 요약 설명입니다.
    /// </summary>
    public class Manager_Info : ConBasePage
    {
        protected System.Web.UI.WebControls.Button Btn_Delete;
        protected System.Web.UI.WebControls.Button btn_passreset;
        protected System.Web.UI.WebControls.Literal Literal_Msg;
        protected System.Web.UI.WebControls.TextBox tb_desc;
        protected System.Web.UI.WebControls.Button Btn_Save;
        protected System.Web.UI.WebControls.TextBox tb_psw;
        protected System.Web.UI.WebControls.TextBox tb_id;
        protected System.Web.UI.WebControls.TextBox tb_name;
        protected System.Web.UI.WebControls.DropDownList ddl_lvl;
        protected System.Web.UI.WebControls.CheckBox chk_use;
        protected System.Web.UI.WebControls.Literal ltl_level;
        protected System.Web.UI.WebControls.Literal ltl_remark;
        protected System.Web.UI.WebControls.Literal ltl_pass;
        protected System.Web.UI.WebControls.Literal ltl_name;
        protected System.Web.UI.HtmlControls.HtmlInputHidden hd_chg;
        protected System.Web.UI.WebControls.CheckBox chk_adel;
        protected System.Web.UI.WebControls.CheckBox chk_cdel;
        protected System.Web.UI.WebControls.Literal ltl_delau;
        protected System.Web.UI.WebControls.TextBox tb_repass;
        private StringManager m_sManager = null;
        protected System.Web.UI.WebControls.PlaceHolder phList;
        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;


        private void Page_Load(object sender, System.EventArgs e)
        {
            // Assigned on every request, and before PresetAdminLevelList and TranslateCaptioin
            // run, since both use it.
            m_sManager = StrManager;

            if (!IsPostBack)
            {
                PresetAdminLevelList();
                this.GetSupervisorList();
                TranslateCaptioin();
                // Each onclick ends with return false, which stops the button's normal submit so
                // only the client function runs.
                Btn_Save.Attributes.Add("onclick", "cSave(); return false;");
                Btn_Delete.Attributes.Add("onclick", "cRemove(); return false;");
                btn_passreset.Attributes.Add("onclick", "cReset(); return false;");
            }
        }

        #region 웹 폼 디자이너에서 생성한 코드
        protected override void OnInit(EventArgs e)
        {
            //
            // CODEGEN: 이 호출은 ASP.NET 웹 폼 디자이너에 필요합니다.
            //
            InitializeComponent();
            base.OnInit(e);
        }

        /// <summary>
        ///		디자이너 지원에 필요한 메서드입니다.
        ///		이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
        /// </summary>
        private void InitializeComponent()
        {
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion

        private void TranslateCaptioin()
        {
            Btn_Delete.Text = m_sManager.GetStringRes("Btn_Delete");
            chk_use.Text = m_sManager.GetStringRes("Word_Use");
            Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");
            ltl_pass.Text = m_sManager.GetStringRes("Word_Password");
            ltl_name.Text = m_sManager.GetStringRes("Word_Name");
            ltl_level.Text = m_sManager.GetStringRes("Supervisor_Level");
            ltl_remark.Text = m_sManager.GetStringRes("Msg_Remark");

            // These captions are fixed English text, not string resources.
            this.ltl_delau.Text = "Can Del";
            this.chk_adel.Text = "Agents";
            this.chk_cdel.Text = "Callbacks";
        }



        /// <summary>
        /// Builds a fixed tree with two links. Clicking one reloads this page with stp=c for call
        /// center manager accounts or stp=w for wallboard monitor accounts. No database access is
        /// involved.
        /// </summary>
        private void GetSupervisorList()
        {
            StringBuilder sb=new StringBuilder();
            sb.Append("<ul id=\"dhtmlTree\">");
            sb.Append("<li class=\"leaf\"><a href=\"?stp=c\" class=\"lbDivision\">Call Center Manager Accounts</a><div class=\"NodeData\"></div></li>");
			sb.Append("<li class=\"leaf\"><a href=\"?stp=w\" class=\"lbDivision\">Wallboard Monitor Accounts</a><div class=\"NodeData\"></div></li>");
			sb.Append("</ul>");
            
            // The whole tree markup goes into the phList placeholder as one literal control.
            LiteralControl lc=new LiteralControl(sb.ToString());
			this.phList.Controls.Add(lc);
        }

        /// <summary>
        /// Fills ddl_lvl with supervisor levels (LEVEL_TYPE '1') in LEVEL_CODE order.
        /// </summary>
        private void PresetAdminLevelList()
        {
            string sql = "SELECT LEVEL_CODE, LEVEL_NAME FROM SMC_AGENT_LEVEL WHERE LEVEL_TYPE='1' ORDER BY LEVEL_CODE ";

            string strCon = this.ConnectString;

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strCon, sql))
            {
                ListItem li = null;

                // Fetched once outside the loop, because every item uses the same caption.
                string captionSupervisor = m_sManager.GetStringRes("Supervisor_Level");
                string levelCod = "";
                while (dr.Read())
                {
                    li = new ListItem();
                    
                    levelCod = dr["LEVEL_CODE"].ToString();
                    li.Value = levelCod;
                    // The text is the localized caption plus the code. For code "2" with the
                    // caption "Level", the item reads "Level 2" and its value is "2".
                    li.Text = captionSupervisor + " " + levelCod;

                    this.ddl_lvl.Items.Add(li);
                }
            }
        }
    }
}
