/*
 * Prepares the agent edit page. The first load builds the agent split tree, fills the
 * security-level list through WfmLib.FillIntValues and selects its last entry, and localizes the
 * labels. It also shows the delete button only to managers whose AGENT_LEVEL1 is "Y", and enables
 * the VIP option only for IVR type 2. The save, reset and delete buttons call client functions and
 * return false, so these clicks do not post back to server handlers.
 */
namespace WFM70.Conductor {
	using System;
	using System.Data.SqlClient ;

	 
	using System.Web ;
	using System.Web.UI.WebControls  ;
	using System.Web.UI.HtmlControls  ;

    using System.Collections.Generic;

	using WFM70.Lib ;
    using WFM70.Conductor.UserContorl;

	/// <summary>
	/// Summary description for Agent_Info과(와) 같은 기능을 수행
	/// </summary>
	public class Agent_Info : ConBasePage {
		protected Button Btn_Delete;
        protected Button btn_passreset;
        protected Literal Literal_Msg;

		protected TextBox tb_id      ;
		protected TextBox tb_name    ;		
		protected TextBox tb_desc;
		protected Button Btn_Save;
		protected TextBox tb_gname;
		protected CheckBox chk_use;
		protected CheckBox chk_hndv;
		protected DropDownList ddl_slvl;
		protected DropDownList ddl_noans;
		protected HtmlGenericControl ltl_name;
		protected Literal ltl_remark ;
		protected Literal ltl_noansrlt ;
		protected Literal ltl_seculevel ;
		protected Literal ltl_team ;
		protected Literal ltl_lvlopt ;
		protected Literal ltl_vip ;

		protected HtmlInputHidden hd_gid     ;
		protected HtmlGenericControl sp_OptTitle;
        protected FolderTree uftList;
		
		StringManager m_sManager = null ;

		#region Web Form 디자이너에서 생성한 코드
		override protected void OnInit(EventArgs e) {
			//
			// CODEGEN: 이 호출은 ASP.NET Web Form 디자이너에 필요합니다.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		///		디자이너 지원에 필요한 메서드입니다.
		///		이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent() {    
			this.Load += new System.EventHandler(this.Page_Load);
			                 
		}
		#endregion

		private void Page_Load(object sender, System.EventArgs e) {
			Literal_Msg.Text = "";

			m_sManager = this.StrManager;

			if (!Page.IsPostBack) {
				uftList.DbConnStr = ConnectString;
				uftList.TreeListName = "Agent List";
				uftList.BuildSplitTree();

				InistSecuLevel();
				TranslateCaptioin();
				SetDeleteBtnWithPerm();
				SetVipCtrls();

				Btn_Save.Attributes.Add("onclick", "cSave(); return false;") ;
                btn_passreset.Attributes.Add("onclick", "cReset(); return false;");
			}
		}

		#region Custom Method
		//레벨 부분 채우기
		private void InistSecuLevel() {
			WfmLib.FillIntValues(ddl_slvl, 1, 10, false);
			// Selecting Items.Count - 1 picks the last entry; with an empty list this gives -1,
			// which clears the selection.
			ddl_slvl.SelectedIndex = ddl_slvl.Items.Count - 1;
		}

		//AGENT_LEVEL1이 Y이면 Delete버튼을 버튼 활성화한다
		private void SetDeleteBtnWithPerm() {
			string iAdminID = AdminID;

			// Only rows with skill 999 match. Any result other than the exact string "Y" hides the
			// button, and apostrophes in the ID are doubled so they stay inside the literal.
			string sSql = "SELECT ISNULL(AGENT_LEVEL1, 'N') FROM SMC_AGENT_INFO WHERE AGENT_SKILL = '999' AND AGENT_ID = '" + (iAdminID ?? "").Replace("'", "''") + "' "; ;
			string sRslt = (string)WfmDbHelper.WfmExecuteScalar(ConnectString, sSql);

			// A button with Visible set to false is not rendered, so the cRemove hook is attached
			// only when the button shows.
			Btn_Delete.Visible = sRslt == "Y" ? true : false;

			if (sRslt == "Y") {
				Btn_Delete.Attributes.Add("onclick", "cRemove(); return false;");
			}
		}

		private void TranslateCaptioin() {
			Btn_Delete.Text = m_sManager.GetStringRes("Btn_Delete");
			Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");

			ltl_team.Text = "Split";
			ltl_lvlopt.Text = "Can Handle";
			chk_hndv.Text = "VIP Calls";

			ltl_name.InnerText = m_sManager.GetStringRes("Word_Name");
			ltl_remark.Text = m_sManager.GetStringRes("Msg_Remark");
			chk_use.Text = m_sManager.GetStringRes("Word_Use");
			ltl_seculevel.Text = "Security Level";
			ltl_noansrlt.Text = "No-Answer";
			// Labeled by position: item 0 sends the agent to break and item 1 leaves them
			// available, so the markup must declare both.
			ddl_noans.Items[0].Text = "Set Agent to Break";
			ddl_noans.Items[1].Text = "Leave Agent Available";
		}

		private void SetVipCtrls() {
			string sConn = ConnectString;
			//IVR에 따른 Vip정보
			string sCmdText = "SELECT ISNULL(IVR_TYPE, '0') IVRTYPE FROM SMC_LICENSE_INFO ";

			// Defaults to "0" so a missing license row leaves the VIP checkbox disabled.
			string sIVRType = "0";
			using (SqlDataReader rd = WfmDbHelper.WfmExecuteReader(sConn, sCmdText)) {
				if (rd.Read()) {
					sIVRType = rd["IVRTYPE"].ToString();
				}
			}

			// Only IVR type "2" enables VIP handling; LeftMenu uses the same value to show its
			// IVR-related entries.
			chk_hndv.Enabled = sIVRType == "2" ? true : false;
		}
		#endregion
	}
}
