/*
 * Lists agents as leaves under a single Agent List branch in an HTML tree on first load, each leaf
 * linking with tp=a and the agent id. Trans_Conv returns localized strings through the manager set
 * in Page_Load.
 */
using System;
using System.Data.SqlClient;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Text;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// CodeDetail_ByAgt에 대한 요약 설명입니다.
	/// </summary>
	public class CodeDetail_ByAgt : WFM70.Conductor.ConBasePage
	{
		protected System.Web.UI.WebControls.DataGrid Grid_List;
		protected System.Web.UI.HtmlControls.HtmlInputText txtSDate;
		protected System.Web.UI.HtmlControls.HtmlInputText txtEDate;
		protected System.Web.UI.WebControls.Button Btn_Retrieve;
		protected System.Web.UI.WebControls.PlaceHolder phTreeView;

		StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			string strDateType = this.DateType;

			this.txtSDate.Attributes["lang"] = strDateType;
			this.txtEDate.Attributes["lang"] = strDateType;

			m_sManager = this.StrManager;

			if(!this.Page.IsPostBack)
			{
				this.BuildAgentTree();
				// Retrieval runs in the client-side cQuery; returning false stops the postback.
				this.Btn_Retrieve.Attributes.Add("onclick", "cQuery(); return false;");
			}

		}

		#region 웹 양식 디자이너에서 생성한 코드
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET 웹 양식 디자이너에 필요합니다.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// 디자이너 지원에 필요한 메서드입니다.
		/// 이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		#region UI Layer
		public string Trans_Conv(string sKey)
		{
			return m_sManager.GetStringRes(sKey);
		}
		#endregion

		private void BuildAgentTree()
		{
			string strConnectString	= ConnectString;
			string sQuery						= string.Empty;
			// A null skill counts as 000 and a null PCLESS_AGENT_FLAG as N, so such agents stay in
			// the list; only skills 999 and 888 and agents flagged Y are left out. A null id
			// appears as NONE, and the rows are sorted by name.
			sQuery = @"
SELECT ISNULL(AGENT_ID, 'NONE') AGENT_ID, AGENT_NAME
FROM SMC_AGENT_INFO WHERE ISNULL(AGENT_SKILL,'000') NOT IN ('999','888') AND ISNULL(PCLESS_AGENT_FLAG,'N') <> 'Y'
ORDER BY AGENT_NAME ";

			StringBuilder sb = new StringBuilder();
			sb.Append("<ul id=\"dhtmlTree\">");
			sb.Append("<li><span class=\"lbDivision\">Agent List</span>");
			sb.Append("<ul>");
			
			string aid = "";
			int iCnt=0;
			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strConnectString, sQuery))
			{
				string tmplte = "<li class=\"leaf\"><a href=\"?tp=a&amp;aid={0}\">{1}</a><div class=\"NodeData\"></div></li>";
				while (dr.Read())
				{
					aid = dr["AGENT_ID"].ToString();
					// The name is HTML-encoded before display, and the id fills the aid parameter
					// of the link.
					sb.Append(string.Format( tmplte, aid, HttpUtility.HtmlEncode(dr["AGENT_NAME"].ToString())));
					iCnt++;
				}
			}
			// With no rows the Agent List branch still renders, holding a single No data found
			// item.
			if (iCnt == 0)
			{
				sb.Append("<li>No data found</li>");
			}

			sb.Append("</ul></li></ul>");
			
			//메시지 출력
			{
				LiteralControl ltl	= new LiteralControl(sb.ToString());
				this.phTreeView.Controls.Add(ltl);
			}

		}

	}
}
