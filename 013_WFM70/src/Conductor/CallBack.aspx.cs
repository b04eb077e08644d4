using System;
using System.ComponentModel;
using System.Data.SqlClient;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

using WFM70.Lib;
using WFM70.Conductor.UserContorl;

namespace WFM70.Conductor
{
	/// <summary>
	/// Summary description for CallBack.
	/// </summary>
	public class CallBack : ConBasePage
	{
		protected System.Web.UI.WebControls.TextBox td_sdate;
		protected System.Web.UI.WebControls.TextBox td_edate;
		protected System.Web.UI.WebControls.DropDownList ddl_sts;
		protected System.Web.UI.WebControls.Literal Literal_ErrMsg;
		protected System.Web.UI.WebControls.Literal ltl_date;
		protected System.Web.UI.WebControls.Literal ltl_result;
		protected System.Web.UI.HtmlControls.HtmlInputHidden hd_wbt;
        protected FolderTree uftList;

		/// <summary>
		/// WFM Error Message Manager
		/// </summary>
		StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// 0 初期化
			Literal_ErrMsg.Text = "";
			m_sManager = StrManager;

			string sDateFormat = DateType;
			td_edate.Attributes["lang"] = sDateFormat;
			td_sdate.Attributes["lang"] = sDateFormat;
			td_sdate.Attributes["dayOffset"] = "14";   /* 오늘로부터 14일전까지 데이터를 자동 보정 (총 15일간) */

			// 1. PAGE INIT
			if(!IsPostBack)
            {
                // The connection string must be set before BuildSplitTree runs.
                uftList.DbConnStr = ConnectString;
                uftList.TreeListName = "Callback List";
                uftList.BuildSplitTree();
				// The value has the form "CHK;WBT", for example "Y;1". If the first query returns
				// no row, CHK stays "Y". If the second returns no row, the ";WBT" part is left
				// off.
				hd_wbt.Value = ReadWBTMode();
				TranslateCaptioin();
			}
		}

		// SQL 문자열 리터럴용 따옴표 처리
		private static string SqlSafe(string Value)
		{
			return (Value == null) ? Value : Value.Replace("'", "''");
		}

		// 콜백 삭제 권한 확인
		private bool chkHasDelPerm()
		{
			// ADMIN always may delete. Any other user needs AGENT_LEVEL2 = 'Y', and a null result
			// counts as no permission.
			if(AdminID.Equals("ADMIN"))
				return true;

			string sQuery = string.Concat("SELECT ISNULL(AGENT_LEVEL2, 'N') AP FROM SMC_AGENT_INFO WHERE CENTER_ID = '"
				, SqlSafe(CurCenter), "' AND AGENT_ID = '", SqlSafe(AdminID),"' ");

			string iResult = (string)WfmDbHelper.WfmExecuteScalar(ConnectString, sQuery);
			return (iResult == "Y");
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private string ReadWBTMode()
		{
			string sRetVal = "Y";
			string sConn = ConnectString;

			// 콜백 사용여부, WBD 차트 사용여부(dur or interval)
			string sSQL = "\r\nSELECT ISNULL(USECHK, 'Y') CHK FROM SMC_INI WHERE SECTION = 'ICDINFO' AND KEYWORD = 'CC_ALLOC_NOTIF' " +
				"\r\nSELECT ISNULL(WBT, '1') WBT FROM SMC_ENV ";
			// Both SELECTs run in one batch. NextResult must be called before the WBT row can be
			// read.
			using(SqlDataReader objRs = WfmDbHelper.WfmExecuteReader(sConn, sSQL))
			{
				// 콜백 사용확인
				if(objRs.Read())
					sRetVal = (objRs["CHK"].ToString());

				// 콘솔에서 계산된 값을 가져옴.(슈퍼바이저 변경불가)
				objRs.NextResult();
				if(objRs.Read())
					sRetVal = sRetVal + ";" + (objRs["WBT"].ToString());

			}
			return sRetVal;
		}

		private void TranslateCaptioin()
		{
			// The dropdown must hold at least four items in this order, or these indexes throw.
			ddl_sts.Items[0].Text = m_sManager.GetStringRes("Word_All");
			ddl_sts.Items[1].Text = m_sManager.GetStringRes("Assigned_None");
			ddl_sts.Items[2].Text = m_sManager.GetStringRes("Word_InProgress");
			ddl_sts.Items[3].Text = m_sManager.GetStringRes("Process_Complete");
		}
	}
}
