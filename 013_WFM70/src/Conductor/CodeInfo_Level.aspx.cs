/*
 * Shows admin levels, the SMC_AGENT_LEVEL rows with LEVEL_TYPE 1, as a linked list on first load
 * and fills the edit form's captions. Saving runs through the client-side cSave script bound to
 * Btn_Save.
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
	/// CodeInfo_Level 페이지
	/// </summary>
	public class CodeInfo_Level : WFM70.Conductor.ConBasePage
	{
		protected System.Web.UI.WebControls.Literal Literal_Msg;
		protected System.Web.UI.WebControls.Button Btn_Save;
		protected System.Web.UI.WebControls.Literal ltl_remark;
		protected System.Web.UI.WebControls.Literal ltl_name;
		protected System.Web.UI.WebControls.TextBox tb_name;
		protected System.Web.UI.WebControls.TextBox tb_desc;
		protected System.Web.UI.WebControls.PlaceHolder phList;
		protected System.Web.UI.HtmlControls.HtmlGenericControl sp_ListTitle;
		protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;

		StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			//Error Message 메시지 출력 LabelC
			Literal_Msg.Text = "";

			// 다국어 처리 관리자 생성 ----------------
			m_sManager = this.StrManager;

			// 최초 1회만
			if(!this.Page.IsPostBack)
			{
				TranslateCaptioin();
				ShowLevels();
				// Returning false after cSave stops the postback.
				Btn_Save.Attributes.Add("onclick","cSave(); return false;");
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

		/// <summary>
		/// 레벨 등록 정보 화면에 출력
		/// </summary>
		private void ShowLevels()
		{
			string strCenterCode	= this.CurCenter;
			string strConnectString	= ConnectString;

			string sQuery			= string.Empty;
			// LEVEL_TYPE 1 selects the admin levels, and LEVEL_CODE order sets the display order.
			sQuery = @"
SELECT LEVEL_CODE, LEVEL_NAME, REMARK FROM SMC_AGENT_LEVEL
WHERE LEVEL_TYPE = '1' ORDER BY LEVEL_CODE ASC";



			StringBuilder sb = new StringBuilder();
			sb.Append("<ul id=\"dhtmlTree\">");			
			
			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strConnectString, sQuery))
			{
				string sCode = "", levelType="";
				string pattern = "<li class=\"leaf\"><a href=\"?ltp=1&lid={1}\" class=\"lbDivision\">{0}</a> - <span class=\"lvlname\">{2}</span></li>";
				int iCnt=0;
				while (dr.Read())
				{
					sCode = dr["LEVEL_CODE"].ToString();
					// Every code gets the same plain label, with no extra tag for the highest or
					// lowest value.
					levelType = "Admin Level " + sCode;
					// {1} is the code in the link and {0} the label. For code 2 named Manager, the
					// result is a link ?ltp=1&lid=2 reading Admin Level 2, then - Manager, with
					// the name HTML-encoded.
					sb.Append(string.Format( pattern, levelType, sCode, HttpUtility.HtmlEncode(dr["LEVEL_NAME"].ToString())));
					iCnt++;
				}
				// With no rows, the list holds one No data found item.
				if (iCnt == 0)
				{
					sb.Append("<li>No data found</li>");
				}

				sb.Append("</ul>");
			}

			//메시지 출력
			{
				LiteralControl ltl	= new LiteralControl(sb.ToString());
				// The built markup is added as a literal control, so phList outputs it as raw
				// HTML.
				this.phList.Controls.Add(ltl);
			}
		}



		/// <summary>
		/// 다국어 / 타이틀 / like optimize
		/// </summary>
		private void TranslateCaptioin()
		{
			//레벨 목록  
			this.sp_ListTitle.InnerText = "Admin Level List";
			//레벨 상세
			this.sp_OptTitle.InnerText = "Edit Admin Level";

			// 저장
			Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");
			//이름
			ltl_name.Text		= m_sManager.GetStringRes("Word_Name");		
			//비고
			ltl_remark.Text	= m_sManager.GetStringRes("Msg_Remark");		

		}


	}
}
