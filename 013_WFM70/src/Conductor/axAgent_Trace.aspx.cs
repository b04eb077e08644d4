/*
 * Serves one agent's call history for a single day, either as a bare HTML table or as an Excel
 * download. Page_Load runs ShowAgentHistory, which builds a SQL query from the request's agent id,
 * date and call-mode list and binds the rows to Grid_List. While binding, Grid_List_ItemDataBound
 * localizes the headers, formats talk time and call modes, and blanks the group cell for most
 * modes. Page_Load then renders the grid into a string and writes it out as the whole response.
 */
using System;
using System.Data;
using System.IO;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Text;

using WFM70.Lib;

namespace WFM70.Conductor
{
    public class axAgent_Trace : ConBasePage
    {
        protected System.Web.UI.WebControls.DataGrid Grid_List;

        /// <summary>
        /// Set at the top of Page_Load and read by the bound-item handler and ParseCallMode, so it
        /// must be assigned before ShowAgentHistory binds the grid.
        /// </summary>
        private StringManager m_sManager;

		private void Page_Load(object sender, EventArgs e)
		{
			// 다국어 문구 설정
			m_sManager = StrManager;

			// Only the value "xl" selects Excel export; an absent or other value gives HTML
			// output.
			string toxl = Request["toxl"] != null ? Request["toxl"] : "";

			// 상담사 통화 이력 조회
			ShowAgentHistory();

			StringWriter oStringWriter = new StringWriter();
			HtmlTextWriter oHtmlTextWriter = new HtmlTextWriter(oStringWriter);

			if (Grid_List.Items.Count == 0)
			{
				// With no rows, HTML mode gets a no-data message, while Excel mode writes nothing
				// and ends with an empty body.
				if (toxl != "xl")
				{
					oHtmlTextWriter.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
				}
			}
			else
			{
				Grid_List.EnableViewState = false;

				if (toxl == "xl")
				{
					// Must run before the grid renders, because PrepareExportToExcel clears the
					// response and sets the download headers.
					PrepareExportToExcel();
				}

				Grid_List.RenderControl(oHtmlTextWriter);

				Response.Write(oStringWriter.ToString());
				// Response.End stops the page here, so the writes below only run when the grid is
				// empty.
				Response.End();
			}

			// Clearing discards any page output buffered so far, leaving only the message, or
			// nothing in Excel mode.
			Response.Clear();
			Response.Write(oStringWriter.ToString());
			Response.End();
		}

        #region Web Form 디자이너에서 생성한 코드
        override protected void OnInit(EventArgs e)
        {
            //
            // CODEGEN: 이 호출은 ASP.NET Web Form 디자이너에 필요합니다.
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
			this.Grid_List.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Grid_List_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);

		}
        #endregion

		/// <summary>
		/// Turns a colon-separated list of call-mode codes into an extra WHERE condition, where "0"
		/// means no filter. For example, "61:64" gives " AND CALL_MODE IN ('61','64')" and "61"
		/// gives " AND CALL_MODE = '61'"; single quotes inside a code are doubled.
		/// </summary>
		private string BuildSubQry(string CallModes)
		{
			string QryPart = "";

			if (CallModes == "0")
			{
				return "";
			}
			else
			{
				string[] aCallModes = CallModes.Split(':');
				for (int i=0; i<aCallModes.Length; i++) aCallModes[i] = string.Format("'{0}'", aCallModes[i].Replace("'", "''"));
				
				if (aCallModes.Length > 1)
				{
					QryPart = " AND CALL_MODE IN (" + String.Join(",", aCallModes) + ")";
				}
				else
				{
					QryPart = " AND CALL_MODE = " + aCallModes[0];
				}
			}

			return QryPart;
		}

		/// <summary>
		/// 상담사의 실시간 통화 이력 조회
		/// </summary>
		private void ShowAgentHistory()
		{
			// AGENT_ID
            string AgentID = Request["id"] != null ? Request["id"] : "";

			// 조회일자
			string sDt = Request["sdt"] != null ? Request["sdt"] : "";

			// 통화유형
			string CallType = Request["ctp"] != null ? Request["ctp"] : "";

            // 센터
            string sCenter = CurCenter;

            // DB연결
            string sConnectString = ConnectString;

			// 서브 쿼리
			string SubQry = this.BuildSubQry(CallType);

			// {0} is the center, {1} is the day as yyyymmdd (style 112), {2} is the agent and {3}
			// is the sub-filter. Rows whose disconnect falls on that day are kept, excluding
			// zero-length calls and mode 95. Style 14 cut to varchar(8) keeps hh:mi:ss, and a
			// "(-)" prefix marks a call that connected the day before. Groups are joined through
			// the composite key center*area*primary*second.
			string query = @"
SELECT CASE WHEN W.CONNECT_DT < CONVERT(DATETIME, '{1}', 112) THEN '(-)' ELSE '' END + convert(varchar(8), W.CONNECT_DT, 14) CONN_DT, 
 CASE WHEN W.DISCONNECT_DT >= CONVERT(DATETIME, '{1}', 112)+1 THEN '(+)' ELSE '' END + convert(varchar(8), W.DISCONNECT_DT, 14) DISCONN_DT, 
 W.CALL_MODE, W.ANI_INFO, 
 DATEDIFF(ss, W.CONNECT_DT, W.DISCONNECT_DT) TIMETERM, 
 S.ANAME+' / '+S.PNAME+' / '+S.SNAME FULLGNAME, S.SNAME SHORTGNAME
FROM
( 
 SELECT CONNECT_DT, DISCONNECT_DT, CALL_MODE, ANI_INFO, 
  CENTER_ID+'*'+AREA_CODE+'*'+PRIMARY_GID+'*'+SECOND_GID GID 
 FROM SMC_CALL_MASTER 
 WHERE CENTER_ID = '{0}' AND AGENT_ID = '{2}'
  AND (DISCONNECT_DT >= CONVERT(datetime, '{1}', 112)) AND (DISCONNECT_DT < CONVERT(datetime, '{1}', 112)+1)
  AND (CONNECT_DT <> DISCONNECT_DT) {3}
  AND CALL_MODE <> '95'
) W, 
 (SELECT A.AREA_NAME ANAME, B.GROUP_NAME PNAME, C.GROUP_NAME SNAME, 
   C.CENTER_ID+'*'+C.AREA_CODE+'*'+C.PRIMARY_GID+'*'+C.SECOND_GID GID 
  FROM SMC_AREA_CODE_INFO A, SMC_AGENT_GROUP_INFO B, SMC_AGENT_GROUP_INFO C 
  WHERE A.CENTER_ID = '{0}' AND B.CENTER_ID = '{0}' AND C.CENTER_ID = '{0}' 
   AND A.AREA_CODE=B.AREA_CODE AND A.AREA_CODE=C.AREA_CODE 
   AND B.PRIMARY_GID=C.PRIMARY_GID AND B.SECOND_GID='*****' 
   AND B.PRIMARY_GID=C.PRIMARY_GID AND C.SECOND_GID<>'*****'
) S 
WHERE W.GID = S.GID ORDER BY W.CONNECT_DT DESC ";
			// The date and agent id have their quotes doubled here, while the sub-filter was
			// already escaped in BuildSubQry.
			query = string.Format(query, sCenter, sDt.Replace("'", "''"), AgentID.Replace("'", "''"), SubQry);

			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(sConnectString, query))
			{
				Grid_List.DataSource = ds.Tables[0];
				// DataBind raises ItemDataBound for every row while the DataSet is still alive
				// inside the using block.
				Grid_List.DataBind();
			}
		}

		private void Grid_List_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			if (e.Item.ItemType == ListItemType.Header)
			{
				// Header cells are replaced by position, so cells 0 to 5 must follow the grid's
				// column order.
				e.Item.Cells[0].Text = m_sManager.GetStringRes("Word_StartTime");  // 시작
				e.Item.Cells[1].Text = m_sManager.GetStringRes("Word_EndTime");    // 종료
				e.Item.Cells[2].Text = m_sManager.GetStringRes("Agent_TalkTime");  // 통화시간
				e.Item.Cells[3].Text = m_sManager.GetStringRes("Word_CallType");   // 통화유형
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Word_TelNo");    // 전화번호
				e.Item.Cells[5].Text = m_sManager.GetStringRes("Word_Group");    // 그룹
			}

			// 데이터는 ItemType이 아닌 AlternatingItem, Item ItemType에 담긴다.
			if (e.Item.ItemType == ListItemType.Item || e.Item.ItemType == ListItemType.AlternatingItem)
			{
				// Cell 2 holds TIMETERM, the call length in seconds.
				e.Item.Cells[2].Text = this.RefToTimeFormat(e.Item.Cells[2].Text);

				// The raw code is kept because cell 3 is overwritten with its display text next.
				string sCallMode = e.Item.Cells[3].Text;
				// 통화유형
				e.Item.Cells[3].Text = this.ParseCallMode(sCallMode);

				// 그룹명 처리
				if (sCallMode == "61" || sCallMode == "64" || sCallMode == "67" || sCallMode == "75" || sCallMode == "76")
				{
					// Only ACD-in and transfer-in (S) modes keep the group cell, with the full
					// area/primary/secondary name added as a hover title.
					e.Item.Cells[5].Attributes.Add("title", ((System.Data.DataRowView)e.Item.DataItem)["FULLGNAME"].ToString());
				}
				else
				{
					e.Item.Cells[5].Text = "";
				}
			}
		}

		/// <summary>
		/// 통화유형 코드를 표시 문자열로 변환
		/// </summary>
		private string ParseCallMode(string mode)
		{   
			// Codes that match no case return this empty string.
			string sRetVal = "";

			switch (mode)
			{
                case "60":
                case "63":
                case "66":
					sRetVal = "Non ACD In (I)";
					break;
				case "61":
				case "64":
				case "67":
					sRetVal = m_sManager.GetStringRes("Call_ACD_I");
					break;
				case "62":
				case "65":
				case "68":
					sRetVal = "Non ACD In (E)";
					break;
				case "69":
					sRetVal = "Consult";
					break;
				case "91":
					sRetVal = m_sManager.GetStringRes("Call_Conference");
					break;
				case "80":
				case "81":
				case "82":
				case "83":
				case "84":
				case "85":
				case "86":
				case "87":
					sRetVal = m_sManager.GetStringRes("Call_NACD_O");
					break;
				case "75":
				case "76":
					sRetVal = m_sManager.GetStringRes("Call_TransIn") + " (S)";
					break;
				case "77":
				case "78":
					sRetVal = m_sManager.GetStringRes("Call_TransIn") + " (A)";
					break;
			}

			return sRetVal;
		}

		/// <summary>
		/// 초값을 중앙에서 쓰는 hh:mm:ss 형식으로 변환
		/// </summary>
		private string RefToTimeFormat(string ss)
		{
			string sRetVal = "";
			// The result of WfmLib.sTi, given the cell text and 0, is split into hours, minutes
			// and seconds. For example, 3725 gives 01:02:05, and hours above 99 print more than
			// two digits.
			int RawSeconds = WfmLib.sTi(ss, 0);

			sRetVal = String.Format("{0:D2}:{1:D2}:{2:D2}"
				, (RawSeconds / 3600)				// H
				, (RawSeconds % 3600) / 60			// M
				, (RawSeconds % 3600) % 60			// S
				);

			return sRetVal;
		}

		/// <summary>
		/// xl export를 위한 pre process
		/// </summary>
		private void PrepareExportToExcel()
		{
			Response.ContentType = "application/vnd.ms-excel";
			Response.AddHeader("content-disposition", string.Format("attachment;filename={0}.xls", "Agent_Call_History"));
			Response.ContentEncoding = System.Text.Encoding.UTF8;
			Response.Charset = "UTF-8";
			// Clearing drops output buffered so far, so the style block begins the file and sets
			// the table font.
			Response.Clear();
			Response.Write("<style> table { font-size:9.0pt;font-weight:400;font-style:normal;font-family:verdana; }</style>");
		}
	}
}
