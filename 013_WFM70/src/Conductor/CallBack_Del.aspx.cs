/*
 * Deletes callback or abandoned-call records for one group over a date range, then writes a log
 * entry. On first load, Page_Load stores the request's dt and gid values in hidden fields, shows
 * the group's names and fills the captions through Trans_Image. The OK click handler later reads
 * those hidden fields, maps dt to a mode code, runs DeleteCallBack_Proc, shows the returned count
 * and logs the action. The date boxes' lang attribute, set on every load, is what the click
 * handler uses to trim the entered dates.
 */
using System;
using System.Data.SqlClient;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// CallBack_Del에 대한 요약 설명입니다.
	/// </summary>
	public class CallBack_Del : WFM70.Conductor.ConBasePage
	{
		protected System.Web.UI.WebControls.DropDownList Ddl_Area;
		protected System.Web.UI.WebControls.Button Btn_Ok;
		protected System.Web.UI.WebControls.TextBox td_sdate;
		protected System.Web.UI.WebControls.TextBox td_edate;
		protected System.Web.UI.HtmlControls.HtmlGenericControl pageTitle;
		protected System.Web.UI.WebControls.Literal ltl_title;
		protected System.Web.UI.WebControls.Literal ltl_term;
		protected System.Web.UI.WebControls.Literal ltl_group;
		protected System.Web.UI.WebControls.Literal ltl_result;
		protected System.Web.UI.WebControls.TextBox tb_selgroup;
		/// <summary>
		/// Holds the group id taken from the gid query value, so the delete on postback targets the
		/// same group whose names were shown.
		/// </summary>
		protected System.Web.UI.HtmlControls.HtmlInputHidden hd_selgroup;
		protected System.Web.UI.WebControls.RadioButtonList rbl_result;
		protected System.Web.UI.WebControls.Label lb_delresult;
		/// <summary>
		/// Keeps the dt query value across postbacks; both Trans_Image and Btn_Ok_Click branch on
		/// whether it is CB or AD.
		/// </summary>
		protected System.Web.UI.HtmlControls.HtmlInputHidden hd_deltype;
		protected System.Web.UI.HtmlControls.HtmlInputButton btnCancel;

		private void Page_Load(object sender, System.EventArgs e)
		{
			string strDateType = this.DateType;

			// Set on every request, postbacks included, because Btn_Ok_Click reads this attribute
			// back to trim the entered dates.
			this.td_sdate.Attributes["lang"] = strDateType;
			this.td_edate.Attributes["lang"] = strDateType;

			if(!Page.IsPostBack)
			{
				this.hd_deltype.Value = Request["dt"];
				string strGid = Request["gid"];

				SetPreGroup(strGid);
				Trans_Image();

				// Returning the script's result lets a false value cancel the postback, so the
				// server-side delete runs only when clickDelBtn allows it.
				Btn_Ok.Attributes["onclick"] = "javascript:return clickDelBtn();";
			}

		}

		private void SetPreGroup(string gid)
		{
			// 컬럼명으로 출력
			string sGroupName = WFM70.Lib.GroupCach.GetGroupNames(ConnectString, CurCenter, gid);
			this.tb_selgroup.Text = sGroupName;		
	
			//상담원 id셋팅
			this.hd_selgroup.Value = gid;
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
			this.Btn_Ok.Click += new System.EventHandler(this.Btn_Ok_Click);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void Btn_Ok_Click(object sender, System.EventArgs e)
		{
			string sSelDate  = WFM70.Lib.CommLib.TrimDateString(this.td_sdate.Text, this.td_sdate.Attributes["lang"]);
			string eSelDate  = WFM70.Lib.CommLib.TrimDateString(this.td_edate.Text, this.td_edate.Attributes["lang"]);

			string strDelType = this.hd_deltype.Value;
			// Maps the page type to the stored procedure's mode: CB gives 4, AD gives 5, and any
			// other or missing value gives a hyphen.
			if(strDelType == "CB")
			{
				//(콜백/예약/재시도),(콜백)
				strDelType = "4";
			}
			else if(strDelType == "AD")
			{
				//(부재중)
				strDelType = "5";
			}			
			else
			{
				strDelType = "-";
			}


			SqlParameter[] sp = {
								new SqlParameter("@Mode", strDelType),
								new SqlParameter("@SDate", sSelDate),
								new SqlParameter("@EDate", eSelDate),
								new SqlParameter("@State", rbl_result.SelectedValue),
								new SqlParameter("@Center", CurCenter),
								new SqlParameter("@Gid", this.hd_selgroup.Value)
							};
		
			//삭제개수
			int iResult = WFM70.Lib.WfmDbHelper.WfmExecuteStoredProc(ConnectString, "DeleteCallBack_Proc", sp);
			// iResult holds the value returned by DeleteCallBack_Proc, shown here as the delete
			// count before the variable is reused for the log statement.
			lb_delresult.Text = string.Format("Delete Count : [ {0} ]",iResult.ToString());


			// 로그기록.
			string sLogMsg = string.Format("{0} [{1}/{2}~{3}/{4}]",
										   this.pageTitle.InnerText, 
										   this.tb_selgroup.Text,
										   this.td_sdate.Text,
										   this.td_edate.Text,
										   this.rbl_result.SelectedItem.Text);
			// SendLog returns a statement string, which the next line executes against the same
			// connection.
			string sLog = CommLib.SendLog(AdminID, 2, sLogMsg);
			iResult = WfmDbHelper.WfmExecuteNonQuery(ConnectString, sLog);

		}


		/// <summary>
		/// 다국어 처리
		/// </summary>
		private void Trans_Image()
		{
			WFM70.Lib.StringManager str_manager = this.StrManager;

			// 삭제
			Btn_Ok.Text = str_manager.GetStringRes("Btn_Delete");
			// 닫기
			btnCancel.Value = str_manager.GetStringRes("Btn_Cancel");
			
			// 전체, 완료
			rbl_result.Items[0].Text = str_manager.GetStringRes("Word_All");
			// Assumes rbl_result has at least two items; index 0 becomes the all option and index
			// 1 the completed option.
			rbl_result.Items[1].Text = str_manager.GetStringRes("Process_Complete");


			string sDelType	= this.hd_deltype.Value;
			if(sDelType == "CB")
			{
				// 콜백
				sDelType = str_manager.GetStringRes("CallType_Callback");
			}
			else
			{
				// 부재중
				sDelType	= str_manager.GetStringRes("Call_Abandoned");
			}

			//콜백 삭제
			this.pageTitle.InnerText = str_manager.GetStringRes("Menu_DelCallback");
			// Copies the localized title, so it must come after the pageTitle assignment.
			this.ltl_title.Text = this.pageTitle.InnerText;

			// 기간
			this.ltl_term.Text		= str_manager.GetStringRes("Option_Term");
			// 그룹
			this.ltl_group.Text	= str_manager.GetStringRes("Word_Group");
			//결과
			this.ltl_result.Text	= str_manager.GetStringRes("Word_Result");

		}

	}
}
