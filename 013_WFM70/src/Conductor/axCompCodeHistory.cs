/*
 * Returns an HTML table of call-result detail rows for a date range, filtered by completion code
 * ("tp"=c) or otherwise by agent. Page_Load picks the query, the matching Show method binds
 * Grid_List and hides the columns that repeat the filter value, and the grid is rendered into a
 * string. If nothing is found, a localized no-data block is written in its place.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor
{
	public class axCompCodeHistory : ConBasePage
	{
		/// <summary>
		/// Bound by whichever Show method Page_Load calls, then rendered directly to the response
		/// writer rather than through the page.
		/// </summary>
		protected System.Web.UI.WebControls.DataGrid Grid_List;

		WFM70.Lib.StringManager m_sManager	= null;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// 상담사 리스트를 보여준다.

			m_sManager		= this.StrManager;

			string req		= Request["tp"]!=null ?Request["tp"]:"";

			if( req == "c" ) {
				ShowListByCode();
			} else {
				ShowListByAgent();
			}

			System.IO.StringWriter sw	= new StringWriter();
			HtmlTextWriter htw			= new HtmlTextWriter(sw);
			if( Grid_List.Items.Count == 0 ) {
				htw.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
			} else {
				Grid_List.RenderControl(htw);
			}

			Response.Clear();
			Response.Write( sw.ToString() );
			Response.End();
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
		///		Designer support - do not modify
		///		the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.Grid_List.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Grid_List_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		/// <summary>
		/// Doubles single quotes so request values can be placed inside quoted SQL literals. Null
		/// becomes "".
		/// </summary>
		private static string SqlText(string val)
		{
			return val == null ? "" : val.Replace("'", "''");
		}

		/// <summary>
		/// Lists calls for the current center whose two result codes equal "c1" and "c2", within
		/// the "sdt" to "edt" range.
		/// </summary>
		private void ShowListByCode()
		{
			// 특정 기간 동안 발생된 특정 통화 결과 코드에 해당하는 리스트를 조회한다.

			string strFirstCode		= Request["c1"]!=null ?Request["c1"]:"";
			string strSecondCode	= Request["c2"]!=null ?Request["c2"]:"";
			string strSdt			= Request["sdt"]!=null ?Request["sdt"]:"";
			string strEdt			= Request["edt"]!=null ?Request["edt"]:"";

			string strConn			= ConnectString;
			string strCenter		= CurCenter;

			// Maps the user's DateType to a SQL Server CONVERT style for the displayed start date.
			// Unknown types fall back to 103, the same as en-au.
			string strDate			= "103";
			switch( DateType ) {
				case "en-au":
					strDate			= "103";	// Sql Convert Val dd/mm/yyyy
					break;
				case "en-us":
					strDate			= "101";	// Sql Convert Val mm/dd/yyyy
					break;
				case "ko":
					strDate			= "120";	// Sql Convert Val yyyy-mm-dd
					break;
				case "de":
					strDate			= "104";	// Sql Convert Val dd.mm.yyyy
					break;
				default:
					strDate			= "103";
					break;
			}

			// Dates are parsed with style 112, so "sdt" and "edt" are expected as yyyymmdd. Adding
			// 1 to the end date makes it inclusive: calls ending at any time on that day are kept.
			// TT is END_DT minus START_DT shown as hh:mm:ss. Customer IDs of NONE or ***** are
			// blanked. The inner join to SMC_AGENT_INFO drops calls whose agent has no row in the
			// same center.
			string strSql			= @"
SELECT Y.AGENT_NAME, X.*
FROM
(
SELECT A.AGENT_ID, A.AGENT_TEL_NO, 
  CASE A.CUST_ID WHEN 'NONE' THEN '' WHEN '*****' THEN '' ELSE A.CUST_ID END CUST_ID, 
  A.CUST_TEL_NO, A.CENTER_ID,
  A.END_DT, CONVERT(VARCHAR(8), A.END_DT-A.START_DT, 8) TT,
  CONVERT(VARCHAR(10), A.START_DT, {5})+'  '+CONVERT(VARCHAR, A.START_DT, 8) START_DT, 
  ISNULL(C.CODE_DESC, 'NONE') CODE_DESC, A.RESULT_DESC
FROM SMC_CALL_RESULT_DETAIL A LEFT OUTER JOIN  SMC_GROUP_RESULT_CODE_INFO C
  ON A.RESULT_CODE1 = C.RESULT_CODE1 AND A.RESULT_CODE2 = C.RESULT_CODE2 
WHERE A.CENTER_ID = '{0}' AND A.RESULT_CODE1 = '{3}' AND A.RESULT_CODE2 = '{4}'
  AND A.START_DT >= CONVERT(datetime, '{1}', 112) AND A.END_DT < CONVERT(datetime, '{2}', 112)+1
) X, SMC_AGENT_INFO Y
WHERE X.CENTER_ID = Y.CENTER_ID AND X.AGENT_ID = Y.AGENT_ID ";

			strSql					= string.Format(strSql, strCenter, SqlText(strSdt), SqlText(strEdt), SqlText(strFirstCode), SqlText(strSecondCode), strDate);

			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(strConn, strSql)) {
				Grid_List.DataSource	= ds.Tables[0].DefaultView;
				Grid_List.DataBind();
				// Every row shares the requested code, so the completion code column is hidden.
				// This is set after binding and before Page_Load renders the grid.
				Grid_List.Columns[6].Visible	= false;
			}
		}

		/// <summary>
		/// Lists calls for the current center handled by agent "aid" within the "sdt" to "edt"
		/// range. The date format and SQL logic match ShowListByCode, except for the agent filter
		/// and the position of the date-style placeholder.
		/// </summary>
		private void ShowListByAgent()
		{
			// 특정 기간 동안 발생된 특정 상담사의 통화 리스트를 조회한다.

			string strID			= Request["aid"]!=null ?Request["aid"]:"";
			string strSdt			= Request["sdt"]!=null ?Request["sdt"]:"";
			string strEdt			= Request["edt"]!=null ?Request["edt"]:"";

			string strConn			= ConnectString;
			string strCenter		= CurCenter;

			string strDate			= "103";
			switch( DateType ) {
				case "en-au":
					strDate			= "103";	// Sql Convert Val dd/mm/yyyy
					break;
				case "en-us":
					strDate			= "101";	// Sql Convert Val mm/dd/yyyy
					break;
				case "ko":
					strDate			= "120";	// Sql Convert Val yyyy-mm-dd
					break;
				case "de":
					strDate			= "104";	// Sql Convert Val dd.mm.yyyy
					break;
				default:
					strDate			= "103";
					break;
			}

			string strSql			= @"
SELECT Y.AGENT_NAME, X.*
FROM
(
SELECT A.AGENT_ID, A.AGENT_TEL_NO, 
 CASE A.CUST_ID WHEN 'NONE' THEN '' WHEN '*****' THEN '' ELSE A.CUST_ID END CUST_ID, 
 A.CUST_TEL_NO, A.CENTER_ID,
 A.END_DT, CONVERT(VARCHAR(8), A.END_DT-A.START_DT, 8) TT, 
 CONVERT(VARCHAR(10), A.START_DT, {4})+'  '+CONVERT(VARCHAR, A.START_DT, 8) START_DT,
 ISNULL(C.CODE_DESC, 'NONE') CODE_DESC, A.RESULT_DESC
FROM SMC_CALL_RESULT_DETAIL A LEFT OUTER JOIN  SMC_GROUP_RESULT_CODE_INFO C
 ON A.RESULT_CODE1 = C.RESULT_CODE1 AND A.RESULT_CODE2 = C.RESULT_CODE2 
WHERE A.CENTER_ID = '{0}' AND A.AGENT_ID = '{3}'
 AND A.START_DT >= CONVERT(datetime, '{1}', 112) AND A.END_DT < CONVERT(datetime, '{2}', 112)+1
) X, SMC_AGENT_INFO Y
WHERE X.CENTER_ID = Y.CENTER_ID AND X.AGENT_ID = Y.AGENT_ID ";

			strSql					= string.Format(strSql, strCenter, SqlText(strSdt), SqlText(strEdt), SqlText(strID), strDate);

			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(strConn, strSql)) {
				Grid_List.DataSource	= ds.Tables[0].DefaultView;
				Grid_List.DataBind();
				// The agent ID and name are the same on every row, so both columns are hidden.
				Grid_List.Columns[1].Visible	= false;
				Grid_List.Columns[0].Visible	= false;
			}
		}

		/// <summary>
		/// Only the header row is changed, with localized or fixed labels on columns 0 to 7. Data
		/// rows keep the values bound from the query.
		/// </summary>
		private void Grid_List_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			if(e.Item.ItemType == ListItemType.Header ) {
				e.Item.Cells[0].Text	= m_sManager.GetStringRes("Agent_ID");
				e.Item.Cells[1].Text	= m_sManager.GetStringRes("Agent_Name");
				e.Item.Cells[2].Text	= m_sManager.GetStringRes("Cust_ID");
				e.Item.Cells[3].Text	= m_sManager.GetStringRes("Word_TelNo");
				e.Item.Cells[4].Text	= "Received";
				e.Item.Cells[5].Text	= m_sManager.GetStringRes("Agent_TalkTime");
				e.Item.Cells[6].Text	= "Comp. Code";
				e.Item.Cells[7].Text	= "Comment";
			}
		}
	}
}
