/*
 * Serves an AJAX-style request that lists callback or abandoned calls from SMC_CALL_BACK, and can
 * first assign selected calls to agents. Page_Load may run DoAssignList first. It then fills one
 * of the two DataGrids from a SQL query built from query-string filters and renders that grid
 * alone into the response, either as HTML or as an Excel download. The ItemDataBound handlers
 * localize the headers and turn each row's first cell into a checkbox carrying its CALL_LOGID.
 * When assignment fails, the error text is written back as plain text instead of the grid.
 */
using System;
using System.Data;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;
using System.IO;
using Microsoft.Win32;
using System.Configuration;

using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// axCallBackList에 대한 요약 설명입니다.
	/// </summary>
	public class axCallBack : ConBasePage
	{
		protected System.Web.UI.WebControls.DataGrid Callback_Grid;
		protected System.Web.UI.WebControls.DataGrid Aband_Grid;


		#region Web Form 디자이너에서 생성한 코드
		override protected void OnInit(EventArgs e)
		{
			InitializeComponent();
			base.OnInit(e);
		}

		/// <summary>
		///		디자이너 지원에 필요한 메서드입니다.
		///		이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent()
		{
			this.Aband_Grid.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Aband_Grid_ItemDataBound);
			this.Callback_Grid.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Callback_Grid_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		/// <summary>
		/// Assigned from StrManager at the start of Page_Load; the ItemDataBound handlers and
		/// NotifyAssignToServer read it, so it must be set before any grid is bound.
		/// </summary>
		private StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			string sRquType = (Request["tp"] != null) ? Request["tp"] : "" ;			// q : 예약자 할당
			string sCallType = (Request["ctp"] != null) ? Request["ctp"] : "" ;			// cbc : 예약된 콜, abd : 포기된 콜
			string sXLexcel = (Request["toxl"] != null) ? Request["toxl"] : "" ;		// xl : 엑셀에 파일저장
			string sResult = "SUCC";

			m_sManager = StrManager;

			// Assignment runs before listing, so the returned grid already shows the new agents
			// and assignment times.
			if(sRquType == "q")
			{
				sResult = DoAssignList();
			}

			if(sResult == "SUCC")
			{
				// 출력할 상담원그리드 결정
				DataGrid grid = null;
				// Any ctp other than "cbc", including an empty or absent one, selects the
				// abandoned list.
				if(sCallType == "cbc")
				{
					ShowCallbackList();
					grid = Callback_Grid;
				}
				else
				{	// aba
					ShowAbandonedList();
					grid = Aband_Grid;
				}				
				
				// 출력 내용 작성
				StringWriter sw = new StringWriter();
				HtmlTextWriter htw = new HtmlTextWriter(sw);

				// With no rows, a normal request gets a localized no-data message, while an Excel
				// request gets an empty body and none of the Excel headers, because
				// PrepareExportToExcel runs only when rows exist.
				if(grid.Items.Count == 0) 
				{	
					if(sXLexcel != "xl")
					{ 
						htw.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>"); 
					}
				}
				else
				{
					grid.EnableViewState = false; 
					// The Excel headers must be set before the grid markup is written, and
					// PrepareExportToExcel also clears anything already buffered.
					if(sXLexcel == "xl") { PrepareExportToExcel(grid, sCallType); }
					grid.RenderControl(htw);
				}
				
				// 출력
				Response.Write(sw.ToString());
				// Response.End ends the request here, so the lines below run only when assignment
				// returned something other than "SUCC".
				Response.End();
			}

			
			// Clearing drops any partial output, so the client receives only the error text.
			Response.Clear();
			Response.Write(sResult);
			Response.End();
		}


		/// <summary>
		/// SQL 문자열 리터럴용 이스케이프
		/// </summary>
		private static string SqlQuote(string value)
		{
			// Doubling single quotes keeps a value inside its SQL string literal, e.g. O'Neil
			// becomes O''Neil; null becomes an empty literal.
			return (value != null) ? value.Replace("'", "''") : "";
		}


		/// <summary>
		/// 예약 콜 리스트
		/// </summary>
		private void ShowCallbackList()
		{
			string sDataSrc = (Request["ds"] != null) ? Request["ds"] : "";
			string sGroup = (Request["gp"] != null) ? Request["gp"] : "";
			string sSubGrp = (Request["sp"] != null) ? Request["sp"] : "";
			string sStartDt = (Request["sdt"] != null) ? Request["sdt"] : "";
			string sEndDt = (Request["edt"] != null) ? Request["edt"] : "";
			string sState = (Request["sts"] != null) ? Request["sts"] : "";			
			// "%" means every state and adds no filter; any other value, including the empty
			// string used when sts is absent, restricts CALL_STATE to exactly that value.
			string sStateCond = (sState != "%") ? " AND A.CALL_STATE = '"+SqlQuote(sState)+"' " : "";
			
			string curCenter = CurCenter;
			string connectStr = ConnectString;
			string dateForamt = "103";

			// The values are SQL Server CONVERT styles for the date part of each column: 103
			// dd/mm/yyyy, 101 mm/dd/yyyy, 120 yyyy-mm-dd (cut to ten characters by VARCHAR(10))
			// and 104 dd.mm.yyyy; style 8 then appends hh:mi:ss.
			switch(DateType)
			{
				case "en-au"	: dateForamt = "103"; break;
				case "en-us"	: dateForamt = "101"; break;
				case "ko"		: dateForamt = "120"; break;
				case "de"		: dateForamt = "104"; break;
				default			: dateForamt = "103"; break;
			}

			// sdt and edt are parsed with style 112 (yyyymmdd), and the upper bound adds one day
			// with a strict less-than, so every time on the end day is included. Placeholder {6}
			// is the already quoted state clause and {7} the date style.
			string query = @"
SELECT CONVERT(VARCHAR(10), A.CALL_DT, {7})+'  '+CONVERT(VARCHAR, A.CALL_DT, 8) CALL_DT, 
  A.CUST_TELNO, ISNULL(A.CALL_STATE, '0') CALL_STATE, 
  CONVERT(VARCHAR(10), A.ALLOT_DT, {7})+'  '+CONVERT(VARCHAR, A.ALLOT_DT, 8) ALLOT_DT, 
  CONVERT(VARCHAR(10), A.CALL_TRY, {7})+'  '+CONVERT(VARCHAR, A.CALL_TRY, 8) CALL_TRY, 
  A.CALL_LOGID, B.AGENT_NAME ALLOTAGENT
FROM SMC_CALL_BACK A LEFT OUTER JOIN SMC_AGENT_INFO B 
  ON A.CENTER_ID = B.CENTER_ID AND A.AGENT_ID = B.AGENT_ID
WHERE (A.CALL_DT >= CONVERT(DATETIME, '{0}', 112)) AND (A.CALL_DT < CONVERT(DATETIME, '{1}', 112)+1)   
  AND A.CENTER_ID = '{2}' AND A.AREA_CODE = '{3}' AND A.PRIMARY_GID = '{4}' AND A.SECOND_GID = '{5}'
  AND A.CALL_TYPE = '4'{6} ";

			query = string.Format(query, SqlQuote(sStartDt), SqlQuote(sEndDt), SqlQuote(curCenter), SqlQuote(sDataSrc), SqlQuote(sGroup), SqlQuote(sSubGrp), sStateCond, dateForamt);
			
			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(connectStr, query))
			{
				Callback_Grid.DataSource = ds.Tables[0].DefaultView;
				Callback_Grid.DataBind();
				
				// The rendered table id gets the subgroup appended, e.g. a ClientID of
				// Callback_Grid and sp 12 give Callback_Grid_12, which keeps tables rendered for
				// different subgroups distinct.
				string tableId = Callback_Grid.ClientID;
				Callback_Grid.Attributes["id"] = tableId + "_" + sSubGrp;
			}
		}


		/// <summary>
		/// 포기된 콜 리스트
		/// </summary>
		private void ShowAbandonedList()
		{
			string sDataSrc = (Request["ds"] != null) ? Request["ds"] : "";
			string sGroup = (Request["gp"] != null) ? Request["gp"] : "";
			string sSubGrp = (Request["sp"] != null) ? Request["sp"] : "";
			string sStartDt = (Request["sdt"] != null) ? Request["sdt"] : "";
			string sEndDt = (Request["edt"] != null) ? Request["edt"] : "";
			string sState = (Request["sts"] != null) ? Request["sts"] : "";
            string sThreshold = (Request["thv"] != null) ? Request["thv"] : "0";

			string sStateCond = (sState != "%") ? " AND A.CALL_STATE = '"+SqlQuote(sState)+"' " : "";
            // thv is reduced to an integer string: absent, empty or non-numeric input becomes 0
            // and "30" stays 30, so only digits reach placeholder {8}.
            if (sThreshold.Length == 0) sThreshold = "0";
            int nThreshold;
            if (!int.TryParse(sThreshold, out nThreshold)) nThreshold = 0;
            sThreshold = nThreshold.ToString();
			
			string curCenter = CurCenter;
			string connectStr = ConnectString;
			string dateForamt = "103";

			switch(DateType)
			{
				case "en-au"	: dateForamt = "103"; break;
				case "en-us"	: dateForamt = "101"; break;
				case "ko"		: dateForamt = "120"; break;
				case "de"		: dateForamt = "104"; break;
				default			: dateForamt = "103"; break;
			}

			// Besides the callback filters, a row must have waited at least the threshold:
			// DATEDIFF counts seconds from START_DT to CALL_DT, so with thv 30 a call dropped
			// after 20 seconds is left out. CUST_ID2 values NONE and ***** are shown blank.
			string query = @"
SELECT A.CUST_TELNO, 
 CASE A.CUST_ID2 WHEN 'NONE' THEN '' WHEN '*****' THEN '' ELSE A.CUST_ID2 END CUST_ID2, 
 ISNULL(A.CALL_STATE, '0') CALL_STATE, 
 CONVERT(VARCHAR(10), A.CALL_DT, {7})+'  '+CONVERT(VARCHAR, A.CALL_DT, 8) CALL_DT,
 CONVERT(VARCHAR(10), A.START_DT, {7})+'  '+CONVERT(VARCHAR, A.START_DT, 8) START_DT, 
 CONVERT(VARCHAR(10), A.ALLOT_DT, {7})+'  '+CONVERT(VARCHAR, A.ALLOT_DT, 8) ALLOT_DT, 
 CONVERT(VARCHAR(10), A.CALL_TRY, {7})+'  '+CONVERT(VARCHAR, A.CALL_TRY, 8) CALL_TRY, 
 A.CALL_LOGID, B.AGENT_NAME ALLOTAGENT
FROM SMC_CALL_BACK A LEFT OUTER JOIN SMC_AGENT_INFO B 
 ON A.CENTER_ID = B.CENTER_ID AND A.AGENT_ID = B.AGENT_ID
WHERE (A.CALL_DT >= CONVERT(DATETIME, '{0}', 112)) AND (A.CALL_DT < CONVERT(DATETIME, '{1}', 112)+1)   
 AND A.CENTER_ID = '{2}' AND A.AREA_CODE = '{3}' AND A.PRIMARY_GID = '{4}' AND A.SECOND_GID = '{5}'
 AND A.CALL_TYPE = '9' AND DATEDIFF(SECOND, A.START_DT, A.CALL_DT) >= {8}{6} ";

			query = string.Format(query, SqlQuote(sStartDt), SqlQuote(sEndDt), SqlQuote(curCenter), SqlQuote(sDataSrc), SqlQuote(sGroup), SqlQuote(sSubGrp), sStateCond, dateForamt, sThreshold);
			
			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(connectStr, query))
			{
				Aband_Grid.DataSource = ds.Tables[0].DefaultView;
				Aband_Grid.DataBind();
				
				string tableId = Aband_Grid.ClientID;
				Aband_Grid.Attributes["id"] = tableId + "_" + sSubGrp;
			}
		}

		
		/// <summary>
		/// Gives each call log id in id to an agent from agt in turn and updates SMC_CALL_BACK with
		/// that agent, the current time and the admin. It optionally messages each agent, then
		/// notifies the server, and returns "SUCC" or an error text.
		/// </summary>
		private string DoAssignList()
		{
			string sResult = "SUCC";
			string curCenter = CurCenter;
			string connectStr = ConnectString;
			string adminId = AdminID;

			string sCallLogIds = (Request["id"] != null) ? Request["id"] : "";
			string sAgentInfo = (Request["agt"] != null) ? Request["agt"] : "";
			string sWBTMode = (Request["wbt"] != null) ? Request["wbt"] : "";
			
			// The lists arrive as JSON-like arrays such as ["a","b"]; stripping brackets and
			// quotes leaves a,b for the comma split. Each agent entry has the form id:phone:ip and
			// is read by index below.
			sCallLogIds = sCallLogIds.Replace("[", "");
			sCallLogIds = sCallLogIds.Replace("]", "");
			sCallLogIds = sCallLogIds.Replace("\"", "");

			sAgentInfo = sAgentInfo.Replace("[", "");
			sAgentInfo = sAgentInfo.Replace("]", "");
			sAgentInfo = sAgentInfo.Replace("\"", "");
			
			string[] strAgents = sAgentInfo.Split(',');
			string[] strLogIds = sCallLogIds.Split(','); 
			string[] strWBTMode = sWBTMode.Split(';'); 
			int nLogCnt = strLogIds.Length;
			int nAgtCnt = strAgents.Length;

			// Calls are dealt round-robin starting with the first agent: with three agents, i = 1,
			// 2, 3, 4 give positions 0, 1, 2 (since 3%3-1 is -1) and then 0 again. An empty id
			// list still splits into one empty id.
			for(int i=1; i<=nLogCnt; i++)
			{
				int nAgentPos = i%nAgtCnt-1;
				if(nAgentPos == -1) nAgentPos = nAgtCnt-1;
				string[] agent = strAgents[nAgentPos].Split(':'); 
				DateTime dt = DateTime.Now;
				string dtNow = dt.ToString("yyyy-MM-dd HH:mm:ss");

				string query = @"
UPDATE SMC_CALL_BACK 
  SET AGENT_ID = '{0}', ALLOT_DT = CONVERT(DATETIME, '{1}', 120), ALLOT_AGENT = '{2}'
WHERE CENTER_ID = '{3}' AND CALL_LOGID = '{4}' ";
				// Only the row with this CALL_LOGID in the current center is updated; the time is
				// formatted as yyyy-MM-dd HH:mm:ss to match CONVERT style 120.
				query = string.Format(query, SqlQuote(agent[0]), dtNow, SqlQuote(adminId), SqlQuote(curCenter), SqlQuote(strLogIds[i-1]));
				
				try
				{
					WfmDbHelper.WfmExecuteNonQuery(connectStr, query);

					// wbt has the form flag;mode, and the mode is read only when the flag is "Y",
					// so a missing wbt never indexes past the first element.
					if(strWBTMode[0] == "Y") 
					{
						// 콜을 할당 받은 상담원이 WBT 모드로 설정되어 있다면 할당 받았다는 메시지를 할당 받은 상담원에게 전송한다.
						NotifyToAgent(strWBTMode[1], agent[1], agent[2]);
					}
				} 
				catch(Exception ex)
				{
					// A failure does not stop the loop: later calls are still assigned, and the
					// message of the last failure is the one returned.
					sResult = ex.Message;
				}
			}
			
			// The server is notified even after a failure, but its result only replaces "SUCC", so
			// a database error message takes precedence.
			string sNotifyResult = NotifyAssignToServer();
			if(sResult == "SUCC") sResult = sNotifyResult;
			
			return sResult;
		}

		
		/// <summary>
		/// Sends a one-shot MSG packet to the agent's IP, with data ACC plus the current hour and
		/// minute, e.g. ACC14:05. The port is AGENT_PORT from configuration unless WBT is "1"; then
		/// it is the phone number plus 40000, so 1234 gives 41234. Convert.ToInt16 throws on a
		/// non-numeric phone number or one above 32767, and DoAssignList's catch turns that into
		/// the result text.
		/// </summary>
		private void NotifyToAgent(string WBT, string PhoneNo, string AgtIp)
		{
			int nPort = Convert.ToInt32(ConfigurationSettings.AppSettings["AGENT_PORT"]);
			S_PACKET sendPacket = new S_PACKET("MSG",  "1", "00000", "S", "00000", "");
			sendPacket.Data = "ACC"+DateTime.Now.ToString("HH:mm");

			if(WBT == "1") 
			{ 
				nPort = Convert.ToInt16(PhoneNo)+40000; 
			}
			
			SockLib.SendAndClose(AgtIp, sendPacket, nPort.ToString());
		}


		/// <summary>
		/// Header cells 1 to 6 get localized captions. Cell 0 of each data row becomes a checkbox
		/// whose id suffix and value are the CALL_LOGID, disabled when the state is "2". States 0,
		/// 1 and 2 are shown as localized words, and any other code is shown unchanged.
		/// </summary>
		private void Callback_Grid_ItemDataBound(object sender, DataGridItemEventArgs e)
		{
			if(e.Item.ItemType == ListItemType.Header)
			{
				e.Item.Cells[1].Text = m_sManager.GetStringRes("Word_Date");
				e.Item.Cells[2].Text = m_sManager.GetStringRes("Word_TelNo");
				e.Item.Cells[3].Text = m_sManager.GetStringRes("Word_Agent");
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Word_AssignedTime");
				e.Item.Cells[5].Text = m_sManager.GetStringRes("Word_HandledTime");
				e.Item.Cells[6].Text = m_sManager.GetStringRes("Word_Result");
			}
			else if(e.Item.ItemType == ListItemType.Item || e.Item.ItemType == ListItemType.AlternatingItem)
			{
				DataRowView drv = (DataRowView)e.Item.DataItem;
				string logId = drv["CALL_LOGID"].ToString();
				string callState = drv["CALL_STATE"].ToString();
				string disabledStr = (callState == "2") ? " disabled=\"disabled\"" : " ";
                        
				e.Item.Cells[0].Text = string.Format("<input type=\"checkbox\" id=\"Chkbox_{1}\" {0}value=\"{1}\" onclick=\"onCheckBoxClick(this);\" />", disabledStr, logId);
                        
				if(callState == "0") { callState = m_sManager.GetStringRes("Word_NotHandle"); }
				else if(callState == "1") { callState = m_sManager.GetStringRes("Word_InProgress"); }
				else if(callState == "2") { callState = m_sManager.GetStringRes("Process_Complete"); }
					
				e.Item.Cells[6].Text = callState;
			}
		}


		/// <summary>
		/// Rows are handled as in the callback grid, but with eight data columns: the first four
		/// headers are fixed English labels and the state text goes to cell 8.
		/// </summary>
		private void Aband_Grid_ItemDataBound(object sender, DataGridItemEventArgs e)
		{
			if(e.Item.ItemType == ListItemType.Header)
			{
				e.Item.Cells[1].Text = "CLI";
				e.Item.Cells[2].Text = "DID";
				e.Item.Cells[3].Text = "Call Rcvd";
				e.Item.Cells[4].Text = "Time to Abd";
				e.Item.Cells[5].Text = m_sManager.GetStringRes("Word_Agent");
				e.Item.Cells[6].Text = m_sManager.GetStringRes("Word_AssignedTime");
				e.Item.Cells[7].Text = m_sManager.GetStringRes("Word_HandledTime");
				e.Item.Cells[8].Text = m_sManager.GetStringRes("Word_Result");
			}
			else if(e.Item.ItemType == ListItemType.Item || e.Item.ItemType == ListItemType.AlternatingItem)
			{
				DataRowView drv = (DataRowView)e.Item.DataItem;
				string logId = drv["CALL_LOGID"].ToString();
				string callState = drv["CALL_STATE"].ToString();
				string disabledStr = (callState == "2") ? " disabled=\"disabled\"" : " ";
                        
				e.Item.Cells[0].Text = string.Format("<input type=\"checkbox\" id=\"Chkbox_{1}\" {0}value=\"{1}\" onclick=\"onCheckBoxClick(this);\" />", disabledStr, logId);
                        
				if(callState == "0") { callState = m_sManager.GetStringRes("Word_NotHandle"); }
				else if(callState == "1") { callState = m_sManager.GetStringRes("Word_InProgress"); }
				else if(callState == "2") { callState = m_sManager.GetStringRes("Process_Complete"); }
					
				e.Item.Cells[8].Text = callState;
			}
		}


		/// <summary>
		/// Sends a CUC packet to ServerIP on the SVR_IN_PORT port. Returns "SUCC", or the localized
		/// Msg_Fail_SendToSvr text when SendAndClose reports failure.
		/// </summary>
		private string NotifyAssignToServer()
		{
			string sRet = "SUCC";
			string sPort = ConfigurationSettings.AppSettings["SVR_IN_PORT"];
			
			S_PACKET sendPacket = new S_PACKET("CUC",  "0", " ", "S", "00000", "00001");
			sendPacket.Data = "********";
			
			if(! SockLib.SendAndClose(ServerIP, sendPacket, sPort))
			{
				sRet = m_sManager.GetStringRes("Msg_Fail_SendToSvr");
			}
			
			return sRet;
		}


		/// <summary>
		/// Runs two queries in one batch: the first result gives the USECHK flag (default N) and
		/// the second the WBT setting (default 1). They are joined as flag;mode, the same shape
		/// DoAssignList splits from the wbt parameter. If the first result has no row, the string
		/// starts with ";".
		/// </summary>
		private string ReadWBTMode()
		{
			string sRet = "";
			string connectStr = ConnectString;

			string query = @"
SELECT ISNULL(USECHK, 'N') CHK FROM SMC_INI WHERE SECTION = 'ICDINFO' AND KEYWORD = 'CC_ALLOC_NOTIF' 
SELECT ISNULL(WBT, '1') WBT FROM SMC_ENV ";

			using (SqlDataReader sdr = WfmDbHelper.WfmExecuteReader(connectStr, query))
			{
				if(sdr.Read())
				{
					sRet = sdr["CHK"].ToString();
				}
				// NextResult moves to the second SELECT of the batch; without it, the second Read
				// would keep reading the first result set.
				sdr.NextResult();
				if(sdr.Read())
				{
					sRet += ";" + sdr["WBT"].ToString();
				}
			}

			return sRet;
		}
	
		
		/// <summary>
		/// The download is named Callback_List.xls for cbc and Abandoned_Call_List.xls otherwise.
		/// Its body is the grid's HTML table, sent with an Excel content type and UTF-8 encoding.
		/// </summary>
		private void PrepareExportToExcel(DataGrid Grid, string CallType)
		{
			string sFileName = (CallType == "cbc") ? "Callback_List" : "Abandoned_Call_List";

			Response.ContentType = "application/vnd.ms-excel";
			Response.AddHeader("content-disposition", string.Format("attachment;filename={0}.xls", sFileName));
			Response.ContentEncoding = System.Text.Encoding.UTF8;
			Response.Charset = "UTF-8";
			Response.Clear();			
		}
	}
}
