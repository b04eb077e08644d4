/*
 * Sets up the abandoned-call list page. Every load clears the error text and tags both date boxes
 * with the user's date type. Only the first load builds the split tree, writes environment flags
 * into a hidden field and localizes the status drop-down. The page runs no query over abandoned
 * calls itself; it only prepares controls and that hidden value.
 */
namespace WFM70.Conductor {
	using System;
	using System.Data.SqlClient ;
	using System.Web ;
	using System.Web.UI.WebControls  ;
	using System.Web.UI.HtmlControls  ;

	using WFM70.Lib ;
    using WFM70.Conductor.UserContorl;


	/// <summary>
	/// Summary description for AbdCallBack과(와) 같은 기능을 수행
	/// </summary>
	public class AbdCallBack : ConBasePage {
		protected TextBox td_sdate        ;
		protected TextBox td_edate        ;
        protected DropDownList ddl_sts    ;
		protected Literal Literal_ErrMsg  ;
        protected Literal ltl_date        ;
        protected Literal ltl_result      ;
        /// <summary>
        /// Holds "flag;WBT" as written by SaveEnvValues, e.g. "Y;1" when the SMC_INI row is absent
        /// and WBT is null.
        /// </summary>
        protected HtmlInputHidden hd_wbt  ;
        protected Literal ltl_thv         ;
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
			Literal_ErrMsg.Text = "" ;

			m_sManager = this.StrManager;

            string sDateType = DateType ;
			
			td_edate.Attributes["lang"] = sDateType ;
			td_sdate.Attributes["lang"] = sDateType ;
			//이전 달까지 몇일정도 조회되도록 하자
			td_sdate.Attributes["dayOffset"] = "14" ;

            // Tree building, environment values and captions run only on the first request and are
            // not redone on postback.
            if (!Page.IsPostBack) {
				uftList.DbConnStr = ConnectString;
				uftList.TreeListName = "Abandoned Call List";
				uftList.BuildSplitTree();

				SaveEnvValues();
                TranslateCaptioin();
            }
		}
		
        //수정/삭제 권한을 체크
		private bool chkHasDelPerm() {
			//Admin은 일단 전체 권한을 갖고 있다
			if (AdminID.Equals("ADMIN")) {
				return true;
			}

			// The literal ADMIN account skips this query. Any other ID is checked against
			// AGENT_LEVEL2 for the current center, and only a stored "Y" grants permission; a null
			// result gives false. Apostrophes are doubled so they stay inside the SQL literals.
			string sSql = "SELECT ISNULL(AGENT_LEVEL2, 'N') AP FROM SMC_AGENT_INFO WHERE CENTER_ID = '" + (CurCenter ?? "").Replace("'", "''") + "' AND AGENT_ID = '" + AdminID.Replace("'", "''") + "' " ;	
			string sResult = (string)WfmDbHelper.WfmExecuteScalar(ConnectString, sSql);
			
			return (sResult == "Y") ? true : false;
		}

		//자동 리프레쉬 및 환경설정 등을 쿄회하는 부분 
		private void SaveEnvValues() {
			// Defaults to "Y" so the hidden field still gets a flag when the SMC_INI row is
			// missing.
			string sFlag = "Y" ;
			//환경정보를 쿼리하는 부분
			string sConn = ConnectString ;	
			string sSql  = @"
SELECT ISNULL(USECHK, 'Y') CHK FROM SMC_INI WHERE SECTION = 'ICDINFO' AND KEYWORD = 'CC_ALLOC_NOTIF' 
SELECT ISNULL(WBT, '1') WBT FROM SMC_ENV 
" ;
			
			// The batch returns two result sets, read in order: the notification flag, then WBT
			// after NextResult. If SMC_ENV has no row, hd_wbt is left unchanged.
			using (SqlDataReader rd = WfmDbHelper.WfmExecuteReader(sConn, sSql)) {
				if (rd.Read()) {
					sFlag = rd["CHK"].ToString();
				}
				rd.NextResult();
				if (rd.Read()) {
					hd_wbt.Value = sFlag + ";" + rd["WBT"].ToString();
				}
			}
		}

		private void TranslateCaptioin() {
			// Captions are assigned by position, so the markup must declare at least four items,
			// and reordering them changes which label each status gets.
			this.ddl_sts.Items[0].Text = m_sManager.GetStringRes("Word_All");
			this.ddl_sts.Items[1].Text = m_sManager.GetStringRes("Assigned_None");
			this.ddl_sts.Items[2].Text = m_sManager.GetStringRes("Word_InProgress");
			this.ddl_sts.Items[3].Text = m_sManager.GetStringRes("Process_Complete");

			this.ltl_thv.Text = "Abandon Threshold";
		}
	}
}
