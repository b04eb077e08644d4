/*
 * Prepares the agent-blending admin page. Each load builds localized names for four agent states.
 * The first load builds the split tree, sets button captions and wires both buttons to client
 * functions that cancel the postback. Helpers turn an agent status code into display text, and
 * break states are resolved through a BREAKINFO table cached in view state under "agtpause".
 * PauseStatusDesc reads that cache, so setAgentPauseState must have filled it first.
 */
namespace WFM70.Conductor {
	using System;
	using System.Data ;
	using System.Data.SqlClient ;
	using System.Web ;
	using System.Web.UI.WebControls  ;
	using System.Web.UI.HtmlControls  ;

	using WFM70.Lib ;
    using WFM70.Conductor.UserContorl;

	/// <summary>
	/// Summary description for Admin_Blending과(와) 같은 기능을 수행
	/// </summary>
	[Serializable]
	public class Admin_Blending : ConBasePage {
		protected Literal Literal_Msg;
		protected HtmlInputHidden hdn_selgroup;

		protected DataGrid Grd_Info;
		protected Button Btn_doBlend;
        protected Button Btn_Retrieve;
        protected Button Btn_SetBlend;
		protected HtmlGenericControl sp_OptTitle;
		
        protected FolderTree uftList;
		
		/// <summary>
		/// Index order matters: 0 available, 1 busy, 2 wrap-up, 3 break, matching the lookups in
		/// TransAgtStatue and PauseStatusDesc.
		/// </summary>
		string[]         m_aStatus ;
		StringManager    m_sManager;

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
			this.Literal_Msg.Text = "" ;

			this.m_sManager		  = this.StrManager;
			// Runs on every request, postbacks included, because m_aStatus is a plain field and is
			// not kept between requests.
			preSetAgtStatus();

			if (!Page.IsPostBack) {
				uftList.DbConnStr = ConnectString;
				uftList.BuildSplitTree();

				TranslateCaptioin();

				// Returning false after the client call stops the button's own submit, so these
				// clicks raise no server click events.
				this.Btn_doBlend.Attributes.Add("onclick", "ppGW(); return false;") ;
                this.Btn_Retrieve.Attributes.Add("onclick", "cQuery(); return false;") ;
			}
		}

		private void TranslateCaptioin() {
			Btn_Retrieve.Text = this.m_sManager.GetStringRes("Btn_Query");
			Btn_doBlend.Text = this.m_sManager.GetStringRes("Word_Blend");
		}

		private void preSetAgtStatus() {
			m_aStatus     = new string[4] ;
			m_aStatus[0]  = m_sManager.GetStringRes("Status_Avail") ;
			m_aStatus[1]  = m_sManager.GetStringRes("Status_Busy") ;			
			m_aStatus[2]  = m_sManager.GetStringRes("Status_Wrapup") ;			
			m_aStatus[3]  = m_sManager.GetStringRes("Status_Break") ;			
		}
		
		/// <summary>
		/// Maps W, B and S to the first three cached names, and P to a break name built from its
		/// sub-state; any other code, null included, yields "-". Example: ("P", "2") gives the
		/// break caption, a hyphen, and the remark stored for value 2.
		/// </summary>
		private string TransAgtStatue(string status, string substatus) {
			//0: 대기, 1: 통화, 2: 마무리, 3: 휴식, 
			string sResult = "-";

			switch (status) {
				case "W":
					sResult = m_aStatus[0] ;
					break ;

				case "B":
					sResult = m_aStatus[1] ;
					break ;

				case "S":
					sResult = m_aStatus[2] ;
					break ;

				case "P":
					sResult = PauseStatusDesc(substatus);
					break ;
			}

			return sResult ;
		}

		//휴식 상태명을 얻어오는 부분 
		private void setAgentPauseState() {			
			string sCmdText = @"
select value, remark
from smc_ini
where section = 'BREAKINFO' order by value asc
";
			
			using (DataSet ds = WfmDbHelper.WfmExecuteDataset(ConnectString, sCmdText)) {
				DataColumn[] dcs = new DataColumn[1];
				dcs[0] = ds.Tables[0].Columns["value"];
				// Making value the primary key requires unique values in BREAKINFO; duplicates
				// raise an exception here.
				ds.Tables[0].PrimaryKey = dcs;

				//스테이트를 캐쉬한다 
				ViewState.Add("agtpause", ds);
			}
		}

		protected string PauseStatusDesc(string status) {
			string sResult = "";

			//VALUE는 상태값 REMARK는 이름
			string sFliter = string.Format("value='{0}'", status);

			DataSet ds1 = (DataSet)ViewState["agtpause"];
            DataRow[] drs1 = ds1.Tables[0].Select(sFliter);
            // An unknown sub-state leaves the remark empty, so the result is the break caption
            // followed by a lone hyphen.
            if (drs1.Length > 0) {
                DataRow dr = drs1[0]; 
                sResult = dr["remark"].ToString();
            }

            return (string)string.Format("{0}-{1}", m_aStatus[3], sResult);
		}
	}
}
