/*
 * Builds the state dropdown and split tree for a PC-less agent control page on first load. The
 * dropdown lists Login, Available, each configured break reason and Logout, in that order. The two
 * buttons call the client function cSave with "WTM" or "STS" instead of posting back.
 */
namespace WFM70.Conductor
{
    using System;
    using System.Web;
    using System.Web.UI.WebControls;
    using System.Web.UI.HtmlControls;
    using WFM70.Lib;
    using System.Data.SqlClient;

    /// <summary>
    ///		PclessAgentCtl에 대한 요약 설명입니다.
    /// </summary>
    public class PclessAgentCtl : ConBasePage
    {
        private WFM70.Lib.StringManager m_sManager;
		protected System.Web.UI.HtmlControls.HtmlInputHidden hdn_addinfo;
		protected System.Web.UI.WebControls.TextBox tb_wuptime;
		protected System.Web.UI.WebControls.Button btn_actwt;
		protected System.Web.UI.WebControls.Button btn_acbk;
		protected WFM70.Conductor.UserContorl.FolderTree uftList;
		protected System.Web.UI.WebControls.DropDownList ddl_state;


		private void Page_Load(object sender, System.EventArgs e)
		{
			this.m_sManager = StrManager;

			if(!IsPostBack)
			{
				this.uftList.DbConnStr = ConnectString;
				this.uftList.BuildSplitTree();

				this.ddl_state.Items.Add(new ListItem("Login", "I"));
				this.ddl_state.Items.Add(new ListItem(m_sManager.GetStringRes("Status_Avail"), "W"));

				// Runs between the Available and Logout items, so the break reasons sit in the
				// middle of the list.
				this.InitAgentBreakState();

				this.ddl_state.Items.Add(new ListItem("Logout", "O"));

				this.btn_actwt.Attributes.Add("onclick","cSave('WTM'); return false;");
				this.btn_acbk.Attributes.Add("onclick","cSave('STS'); return false;");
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
        }


		/// <summary>
		/// Adds one item per BREAKINFO row, ordered by VALUE. A row with VALUE 3 and REMARK "Lunch"
		/// becomes an item "Lunch" with value "P3".
		/// </summary>
		private void InitAgentBreakState()
		{
			string cs = ConnectString;
			string sql = "SELECT VALUE, REMARK FROM SMC_INI WHERE SECTION = 'BREAKINFO' ORDER BY VALUE ASC ";

			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(cs, sql))
			{
				ListItem li =null;

				while(dr.Read())
				{
					li = new ListItem();
					li.Text = dr["REMARK"].ToString();
					li.Value = "P" + dr["VALUE"].ToString();
					ddl_state.Items.Add(li);
				}
			}

		}
	}
}
