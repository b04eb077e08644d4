/*
 * Prepares the admin activity log page. Every load sets the date boxes' language and a 14-day
 * offset on the start date, and the first load renders the list of manager accounts and localizes
 * the filter labels. The list is built as raw HTML from SMC_AGENT_INFO rows with skill 999, one
 * link per account carrying its ID in the query string, and added to a placeholder.
 */
namespace WFM70.Conductor {
	using System;
    using System.Data.SqlClient;

    using System.Security.Principal ;
	
    using System.Web ;
	using System.Web.UI ;
	using System.Web.UI.WebControls  ;
	using System.Web.UI.HtmlControls  ;

    using System.Text;

	using WFM70.Lib;

	/// <summary>
	/// Summary description for Admin_Log과(와) 같은 기능을 수행
	/// </summary>
	public class Admin_Log : ConBasePage {
		protected Literal Literal_Msg     ;
		protected Label Lbl_Term;
		protected HtmlInputText td_sdate     ;
		protected HtmlInputText td_edate     ;

		protected DropDownList ddl_wtp ;
		protected Label lbTerm ;
		protected Label lbWorkType ;

		protected HtmlInputHidden hdn_rltcnt ;
        protected PlaceHolder phTreeView;
		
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

            string sDateType = DateType ;

			td_sdate.Attributes["lang"] = sDateType ;
			td_edate.Attributes["lang"] = sDateType ;
			//이전 달까지 몇일정도 조회되도록 하자
			td_sdate.Attributes["dayOffset"] = "14" ;

			if (!Page.IsPostBack) {
                BuildAdminTree("");
				TranslateCaptioin();
			}
		}

        /// <summary>
        /// Emits nested lists: the outer item labels the group and the inner list holds one leaf
        /// per account, sorted by name.
        /// </summary>
        private void BuildAdminTree(string Agent) {
            string sConnect = ConnectString;

            //여러개 들어있는 Admin 조회
            string sCmdText = "SELECT AGENT_ID, AGENT_NAME, AGENT_LEVEL FROM SMC_AGENT_INFO WHERE AGENT_SKILL = '999' ORDER BY AGENT_NAME ";

            StringBuilder sbHtml = new StringBuilder();
            sbHtml.Append("<ul id=\"dhtmlTree\">");
            sbHtml.Append("<li><span class=\"lbDivision\">Call Center Manager Accounts</span>");
            sbHtml.Append("<ul>");

            //입력 루프를 돌면서 HTML 형식에 맞춰서 출력한다
            string nodeId = "";
            using (SqlDataReader rdr = WfmDbHelper.WfmExecuteReader(sConnect, sCmdText)) {
                string strHtml = @"<li class=""leaf""><a href=""?id={0}"">{1}</a><div class=""NodeData""></div></li>";

                while (rdr.Read()) {
                    nodeId = rdr["AGENT_ID"].ToString();
                    // The ID is URL-encoded for the href and the name HTML-encoded for the link
                    // text, so quotes, ampersands or angle brackets in either cannot break the
                    // markup.
                    sbHtml.Append(string.Format(strHtml, HttpUtility.UrlEncode(nodeId), HttpUtility.HtmlEncode(rdr["AGENT_NAME"].ToString())));
                }
            }

            // nodeId ends as the last row's ID, so it stays empty only when the query returns no
            // rows, which adds the "No data found" item.
            if (nodeId.Length == 0) {
                sbHtml.Append("<li>No data found</li>");
            }

            sbHtml.Append("</ul></li></ul>");
			
            LiteralControl cBody = new LiteralControl(sbHtml.ToString());
            phTreeView.Controls.Add(cBody);
        }

		private void TranslateCaptioin() {
			lbTerm.Text = "Filter by Date";
			lbWorkType.Text = "Filter by type";
			// Captions are set by position: 0 All, 1 Add, 2 Remove, 3 Update, so the markup must
			// declare at least four items in that order.
			ddl_wtp.Items[0].Text = m_sManager.GetStringRes("Word_All");

            ddl_wtp.Items[1].Text = "Add";
            ddl_wtp.Items[2].Text = "Remove";
            ddl_wtp.Items[3].Text = m_sManager.GetStringRes("Btn_Update");
		}
	}
}
