/*
 * Renders a two-level HTML tree of result codes on first load. Rows from
 * SMC_GROUP_RESULT_CODE_INFO are grouped by RESULT_CODE1: each group becomes a branch, and each
 * row whose RESULT_CODE2 is not ** becomes a link leaf carrying both codes in its query string.
 * Trans_Conv returns localized strings through the manager set in Page_Load.
 */
using System;
using System.Data.SqlClient;
using System.Web;
using System.Web.UI;
using System.Text;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// CallResultDetail에 대한 요약 설명입니다.
	/// </summary>
	public class CallResultDetail : WFM70.Conductor.ConBasePage
	{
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
				this.BuildCompCodeTree();
				// Retrieval is done by the client-side cQuery; returning false keeps the button
				// from posting back.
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
			// m_sManager is assigned in every Page_Load, so this works only once Page_Load has run
			// for the request.
			return m_sManager.GetStringRes(sKey);
		}
		#endregion

		private void BuildCompCodeTree()
		{
			string strConnectString	= ConnectString;
			string sQuery						= string.Empty;
			sQuery = @"
SELECT RESULT_CODE1, RESULT_CODE2, CODE_DESC,
  RESULT_CODE1+';'+RESULT_CODE2 GID
FROM SMC_GROUP_RESULT_CODE_INFO ORDER BY RESULT_CODE1, RESULT_CODE2 ";

			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strConnectString, sQuery))
			{
				string prevCode1 = "";
				string curCode1 = "";
				string curCode2 = "";
				string leafPattern = "<li class=\"leaf\"><a href=\"?tp=c&c1={0}&c2={1}\">{2}</a><div class=\"NodeData\"></div></li>";

				StringBuilder sb = new StringBuilder();
				sb.Append("<ul id=\"dhtmlTree\">");
				bool bOpened = false;
				int iCnt = 0;
				while (dr.Read())
				{
					curCode1 = dr["RESULT_CODE1"].ToString();
					curCode2 = dr["RESULT_CODE2"].ToString();

					// A new RESULT_CODE1 closes the previous branch and opens one labelled with
					// the CODE_DESC of the first row read for that code. Rows arrive sorted by
					// code, so each code1 gets exactly one branch.
					if (! prevCode1.Equals(curCode1))
					{
						if (bOpened)
						{
							// A branch whose rows were all ** gets a placeholder leaf.
							if (iCnt == 0)
							{
								sb.Append("<li class=\"leaf noList\"><div>No code found</div></li>");
							}
							sb.Append("</ul></li>");
							bOpened = false;
						}

						sb.Append( "<li><span class=\"lbDivision\">" + HttpUtility.HtmlEncode(dr["CODE_DESC"].ToString()) + "</span>");
						sb.Append("<ul>");
						prevCode1 = curCode1;
						bOpened = true;
						iCnt = 0;
					}
			
					// Rows with RESULT_CODE2 ** add no leaf. For example, rows (A, **, Sales) and
					// (A, 01, Order) yield a branch Sales with one leaf Order that links to
					// ?tp=c&c1=A&c2=01.
					if (! curCode2.Equals("**"))
					{
						sb.Append(string.Format(leafPattern, curCode1, curCode2, HttpUtility.HtmlEncode(dr["CODE_DESC"].ToString())));
						iCnt ++;
					}
				}
				// Handles the last open branch. It also covers an empty result, where no branch
				// was opened and the placeholder goes straight into the outer list.
				if (iCnt == 0)
				{
					sb.Append("<li class=\"leaf noList\"><div>No code found</div></li>");
				}
				if (bOpened)
				{
					sb.Append("</ul></li>");
				}
				sb.Append("</ul>");

				//메시지 출력
				LiteralControl ltl	= new LiteralControl(sb.ToString());
				this.phTreeView.Controls.Add(ltl);

			}
		}		

	}
}
