/*
 * Fills the edit form for PC-less agents on the first request: a split tree, the agent phone
 * numbers, skill levels, and a VIP option that depends on the license. The string manager is
 * stored before any helper runs, because TranslateCaptioin reads it. TranslateCaptioin relabels
 * two no-answer options that must already exist in the markup. Save and delete are client-side
 * actions.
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
	/// PclessAgent_Info에 대한 요약 설명입니다.
	/// </summary>
	public class PclessAgent_Info : ConBasePage
	{
		protected System.Web.UI.WebControls.Button Btn_Delete;
		protected System.Web.UI.WebControls.Literal Literal_Msg;
		protected System.Web.UI.WebControls.TextBox tb_id;
		protected System.Web.UI.WebControls.TextBox tb_name;
		protected System.Web.UI.WebControls.TextBox tb_desc;
		protected System.Web.UI.WebControls.Button Btn_Save;
		protected System.Web.UI.WebControls.TextBox tb_gname;
		protected System.Web.UI.WebControls.CheckBox chk_use;
		protected System.Web.UI.WebControls.CheckBox chk_hndv;
		protected System.Web.UI.HtmlControls.HtmlGenericControl ltl_name;
		protected System.Web.UI.WebControls.Literal ltl_remark;
		protected System.Web.UI.WebControls.Literal ltl_blend;
		protected System.Web.UI.WebControls.DropDownList ddl_noans;
		protected System.Web.UI.WebControls.Literal ltl_agtlevel;
		protected System.Web.UI.WebControls.Literal ltl_noansrlt;
		protected System.Web.UI.WebControls.Literal ltl_team;
		protected System.Web.UI.WebControls.Literal ltl_lvlopt;
		protected System.Web.UI.WebControls.Literal ltl_vip;
		protected WFM70.Conductor.UserContorl.FolderTree uftList;
		protected System.Web.UI.HtmlControls.HtmlInputHidden hd_gid;
		private StringManager m_sManager = null;
		protected System.Web.UI.WebControls.DropDownList ddl_phno;
		protected System.Web.UI.WebControls.DropDownList ddl_skill;
		protected System.Web.UI.WebControls.Literal lbl_telno;
		protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;


		private void Page_Load(object sender, System.EventArgs e)
		{
			this.Literal_Msg.Text = "";
			m_sManager = base.StrManager;

			if(!IsPostBack)
			{
				this.uftList.DbConnStr = ConnectString;
				// The tree caption is set before BuildSplitTree uses it.
				this.uftList.TreeListName = "Agent List";

				//Tree를 구성한다.
				uftList.BuildSplitTree();

				//목록을 구성한다.
				this.SetAgentPortList();
				this.SetSkillLevels();

				//VIP 가능여부를 확인한다.
				SetVipCtrls();

				TranslateCaptioin();
                
                // Return false stops the default submit, so only the client functions run.
                Btn_Save.Attributes.Add("onclick", "cSave(); return false;");
				Btn_Delete.Attributes.Add("onclick", "cRemove(); return false;");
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
			this.Btn_Delete.Text = m_sManager.GetStringRes("Btn_Delete");
			this.Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");

			this.ltl_team.Text = "Split";
			this.ltl_lvlopt.Text = "Can Handle";
			this.chk_hndv.Text = "VIP Calls";
			this.ltl_name.InnerText = m_sManager.GetStringRes("Word_Name");
			this.ltl_remark.Text = m_sManager.GetStringRes("Msg_Remark");
			this.chk_use.Text = m_sManager.GetStringRes("Word_Use");

			this.ltl_noansrlt.Text = "No-Answer";

			// Items 0 and 1 must already exist in ddl_noans from the markup; with fewer items
			// these lines throw an out-of-range exception.
			this.ddl_noans.Items[0].Text = "Set Agent to Break";
			this.ddl_noans.Items[1].Text = "Leave Agent Available";

			lbl_telno.Text = m_sManager.GetStringRes("Word_TelNo");
		}

		/// <summary>
		/// Lists every line whose USE_TYPE is 'AGT', in TEL_NO order, whether or not an agent
		/// already uses it.
		/// </summary>
		private void SetAgentPortList()
		{

			string sql = @"
SELECT A.TEL_NO, ISNULL(B.PCLESS_AGENT_TELNO, 'NONE') PO_AGENT
FROM SMC_LINE_INFO A LEFT OUTER JOIN SMC_AGENT_INFO B
 ON A.TEL_NO = B.PCLESS_AGENT_TELNO
WHERE A.USE_TYPE = 'AGT'
ORDER BY A.TEL_NO ";

			string strCon = this.ConnectString;

			// The left join returns one row per matching agent, so a number linked to two agents
			// would appear twice. PO_AGENT is 'NONE' for free numbers but is not read here.
			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strCon, sql))
			{
				ListItem li = null;

				string tel_no = "";
				string tel_view = "";

				while(dr.Read()) 
				{
					tel_no = dr["TEL_NO"].ToString();
					tel_view = tel_no;

					li = new ListItem();
					li.Text = tel_view;
					li.Value = tel_no;
					
					this.ddl_phno.Items.Add(li);
				}
			}
		}


		/// <summary>
		/// Fills ddl_skill with agent skill levels (LEVEL_TYPE '0'), which are kept separate from
		/// the type '1' supervisor levels.
		/// </summary>
		private void SetSkillLevels()
		{

			string strCon = this.ConnectString;

			string sql = "SELECT LEVEL_CODE, LEVEL_NAME FROM SMC_AGENT_LEVEL WHERE LEVEL_TYPE = '0' ORDER BY LEVEL_CODE ";

			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strCon, sql))
			{
				ListItem li = null;

				string skillCode = "";
				string skillName = "";

				while(dr.Read()) 
				{
					li = new ListItem();

					skillCode = dr["LEVEL_CODE"].ToString();
					skillName = dr["LEVEL_NAME"].ToString();
					
					// Marks the ends of the scale. Code "1" named "Expert" shows as "Expert
					// (Highest)", code "9" gets " (Lowest)", and other codes keep their plain
					// name.
					if(skillCode=="1") 
					{
						skillName += " (Highest)";
					}
					else if(skillCode=="9") 
					{
						skillName += " (Lowest)";
					}

					li.Text = skillName;
					li.Value = skillCode;
					
					this.ddl_skill.Items.Add(li);
				}
			}
		}

		/// <summary>
		/// Enables the VIP checkbox only when the license IVR type is "2". With no license row the
		/// type stays "0" and the box is disabled.
		/// </summary>
		private void SetVipCtrls()
		{
			string cs = ConnectString;
			string sql = "SELECT ISNULL(IVR_TYPE, '0') IVRTYPE FROM SMC_LICENSE_INFO ";

			string ivrType = "0";

			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(cs, sql))
			{
				if(dr.Read())
				{
					ivrType = dr["IVRTYPE"].ToString();
				}
			}

			this.chk_hndv.Enabled = (ivrType=="2");
		}
	}
}
