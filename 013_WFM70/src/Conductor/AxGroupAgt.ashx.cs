/*
 * Serves an HTML fragment that lists the agents of one group with their live monitoring state.
 * Page_Load first loads the break-reason table from SMC_INI into m_dsState. AgentDetailInfo then
 * queries the group's agents and binds them to Grd_Info. While binding, Grd_Info_ItemDataBound
 * rewrites cells through CallStatusDesc, chgAgtStatusColor (which uses PauseStatusDesc) and
 * chgAgtInTime. The rendered grid markup is written as the whole response.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Drawing;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.IO;

using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// axGroupAgt의 요약 설명입니다.
	/// </summary>
	public class AxGroupAgt : WFM70.Conductor.ConBasePage
	{
		protected System.Web.UI.WebControls.DataGrid Grd_Info;		// DataGrid 컨트롤의 인스턴스를 선언합니다.

		private StringManager m_sManager;
		/// <summary>
		/// Holds the break-reason rows (VALUE, REMARK), keyed on the value column;
		/// setAgentPauseState fills it and PauseStatusDesc reads it while rows are bound.
		/// </summary>
		private DataSet m_dsState;

		private void Page_Load(object sender, System.EventArgs e)
		{
			m_sManager = StrManager;
			// This must run before AgentDetailInfo, because data binding calls PauseStatusDesc,
			// which reads m_dsState.
			setAgentPauseState();
			Grd_Info.EnableViewState = false;

			// gid is expected as 'area;primary;second'; sts is an AGENTSTATUS code, and empty or
			// '%' means all statuses.
			string sGID = (Request["gid"] != null ? Request["gid"] : "");
			string sStatus = (Request["sts"] != null ? Request["sts"] : "");
			AgentDetailInfo(sGID, sStatus);

			// Only the grid's markup is written, and Response.End stops the page so nothing else
			// follows the fragment.
			StringWriter sw = new StringWriter();
			HtmlTextWriter hw = new HtmlTextWriter(sw);
			Grd_Info.RenderControl(hw);
			Response.Write(sw.ToString());
			Response.End();
		}

		/// <summary>
		/// HTML 컨트롤의 화면상 페이지 구성을 위해 사용되기 때문에 이 메서드의 
		/// 내용을 코드 편집기로 수정하지 마세요.
		/// </summary>
		protected override void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET Web Forms 디자이너에 필요합니다.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// 디자이너 지원에 필요한 메서드입니다. 
		/// 이 메서드의 내용을 코드 편집기로 수정하지 마세요.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Grd_Info.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Grd_Info_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);
		}

		private void Grd_Info_ItemDataBound(object sender, DataGridItemEventArgs e)
		{
			// Cell indexes 0 to 7 follow the grid's column order, and the header texts are set
			// here rather than taken from the data.
			if (e.Item.ItemType == ListItemType.Header)
			{	// Header 부분을 설정할 경우
				
				((TableRow)e.Item).Cells[0].Text = "Station";
				((TableRow)e.Item).Cells[1].Text = "ID";
				((TableRow)e.Item).Cells[2].Text = m_sManager.GetStringRes("Word_Name");
				((TableRow)e.Item).Cells[3].Text = "Port Status";
				((TableRow)e.Item).Cells[4].Text = "Agent Status";
				((TableRow)e.Item).Cells[5].Text = m_sManager.GetStringRes("Call_Status");
				((TableRow)e.Item).Cells[6].Text = "Duration";
				((TableRow)e.Item).Cells[7].Text = m_sManager.GetStringRes("Word_TelNo");
			}
			else if(e.Item.ItemType == ListItemType.Item || e.Item.ItemType == ListItemType.AlternatingItem)
			{	// BoundRow인 경우

				DataRowView drv = (DataRowView)e.Item.DataItem;
				string id = drv["AGENT_ID"].ToString();
				// The anchor id packs 'agentId:telNo:pclessFlag' for the client popup; for
				// example, agent 1001 at 3001 with flag N gives '1001:3001:N'. Both the id and the
				// link text are HTML-encoded.
				string param = string.Format("{0}:{1}:{2}", id, drv["AGENT_TEL_NO"].ToString(), drv["PCLESS_AGENT_FLAG"].ToString());
				((TableRow)e.Item).Cells[1].Text = string.Format("<a id=\"{0}\" href=\"#dvAgtFunc\" onclick=\"showPop(); return false;\">{1}</a>", HttpUtility.HtmlAttributeEncode(param), HttpUtility.HtmlEncode(id));

				string sData;
				sData = drv["CURCALLSTATUS0"].ToString();
				((TableRow)e.Item).Cells[5].Text = CallStatusDesc(sData);
				
				sData = drv["AGENTSTATUS"].ToString();
				string callmode = drv["CALLMODE0"].ToString();
				string bmode = drv["PAUSESTATUS"].ToString();
				((TableRow)e.Item).Cells[4].Text = chgAgtStatusColor(sData, callmode, bmode);
				
				// difftime is the seconds since STATECHGDT; only the Duration cell's background
				// changes.
				sData = drv["difftime"].ToString();
				((TableRow)e.Item).Cells[6].BackColor = chgAgtInTime(sData);
			   
			}
			else
			{
				// grid를 bind 하고자 하나 data가 없을 경우 출력
				WfmLib.GridNoRow(sender, e, m_sManager.GetStringRes("Msg_NoData"));
			}
		}

		/// <summary>
		/// Maps a one-letter call status to a string-resource key and returns that resource text. L
		/// and E both map to the hold key, and any other value, including empty, looks up the key
		/// '-'.
		/// </summary>
		protected string CallStatusDesc(string status)
		{
			string result = "-";

			switch (status)
			{
				case "I":
					result = "Ringing";
					break;
				case "B":
					result = "Status_Busy";
					break;
				case "L":
				case "E":
					result = "Status_Hold";
					break;
				case "C":
					result = "Call_Conference";
					break;
				case "F":
					result = "Agent_Forward";
					break;
				case "X":
					result = "CallType_Consult";
					break;
				case "G":
					result = "Call_Outgoing";
					break;
				case "Z":
					result = "Agent_Logout";
					break;
				case "H":
					result = "HangUp";
					break;
			}
			return m_sManager.GetStringRes(result);
		}

		/// <summary>
		/// Finds the break reason for a pause code by filtering m_dsState with value='code'.
		/// Returns the remark of the first match, or an empty string when no row matches.
		/// </summary>
		protected string PauseStatusDesc(string status)
		{
			string result = "";

			string sWhere;
			sWhere = string.Format("value='{0}'", status);

			DataRow[]drS = m_dsState.Tables[0].Select(sWhere);
			if(drS.Length > 0)
			{
				DataRow dr = drS[0];
				result = dr["remark"].ToString();
			}

			return result;
		}

		/// <summary>
		/// Returns status text, not a color. For busy agents (B), the call mode picks the label:
		/// for example, mode 63 gives Call_NACD_I, 88 gives Call_Outgoing, and unlisted modes give
		/// plain busy. P becomes '[break text] ' plus the break remark, and unknown statuses give
		/// '-'.
		/// </summary>
		private string chgAgtStatusColor(string astatus, string callmode, string bmode)
		{
			switch(astatus)
			{
				case "B":
					switch (callmode)
					{
						case "60":
						case "63":
						case "65":
						case "66":
							astatus = m_sManager.GetStringRes("Call_NACD_I");
							break;
						case "80":
						case "82":
						case "84":
						case "86":
							astatus = m_sManager.GetStringRes("Call_NACD_O");
							break;
						case "81":
						case "83":
						case "85":
						case "87":
						case "88":
						case "89":
							astatus = m_sManager.GetStringRes("Call_Outgoing");
							break;
						default:
							astatus = m_sManager.GetStringRes("Status_Busy");
							break;
					}
					break;
				case "W":
					astatus = m_sManager.GetStringRes("Status_Avail");
					break;
				case "S":
					astatus = m_sManager.GetStringRes("Status_Wrapup");
					break;
				case "P":
					astatus = "[" + m_sManager.GetStringRes("Status_Break") + "] " + PauseStatusDesc(bmode);
					break;
				case "C":
					astatus = m_sManager.GetStringRes("CallType_Chat");
					break;
				case "E":
					astatus = "Email";
					break;
				default:
					astatus = "-";
					break;
			}
			return astatus;
		}

		/// <summary>
		/// Picks a color band from the seconds in the current state: below 60, below 120, below
		/// 180, and 180 or more. For example, 150 falls in the third band, RGB 254,194,205.
		/// </summary>
		private Color chgAgtInTime(string chgtime)
		{
			Color sColor = Color.FromArgb(211, 251, 254);
			int iTime = WfmLib.sTi(chgtime, 0);

			if(iTime < 60) {
				sColor = Color.FromArgb(211, 251, 254);
			}
			else if(iTime < 120) {
				sColor = Color.FromArgb(252, 254, 169);
			}
			else if(iTime < 180) {
				sColor = Color.FromArgb(254, 194, 205);
			}
			else {
				sColor = Color.FromArgb(253, 94, 147);
			}

			return sColor;
		}

		/// <summary>
		/// Loads every BREAKINFO entry from SMC_INI ordered by value, sets value as the primary
		/// key, and keeps the set in m_dsState.
		/// </summary>
		private void setAgentPauseState()
		{
			string sSQL = @"
SELECT VALUE, REMARK
FROM SMC_INI
WHERE SECTION = 'BREAKINFO' ORDER BY VALUE ASC ";

			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(ConnectString, sSQL))
			{
				DataColumn[] colKey = new DataColumn[1];
				colKey[0] = ds.Tables[0].Columns["value"];
				ds.Tables[0].PrimaryKey = colKey;
				m_dsState = ds;
			}
		}

		private void AgentDetailInfo(string gid, string status)
		{
			string sCenter = CurCenter;
			string sConn = ConnectString;
			string[] arrGID = gid.Split(';');
			// Without all three group parts, no query runs and the grid is rendered unbound.
			if(arrGID.Length < 3) return;

			string sStatus = "";
			// '%' acts as "no filter"; any other non-empty code adds a quote-escaped equality test
			// on Y.AGENTSTATUS.
			if(status.Length > 0 && status != "%") {
				sStatus = string.Format(" AND Y.AGENTSTATUS = '{0}' ", SqlText(status));
			}

			// Unions agents whose primary group matches (skipping skills 999 and 888) with agents
			// listed for the group in SMC_AGENT_MULTI_GROUP, then joins them to
			// SMC_AGENT_MONITORING. CALLMODE0 defaults to '61' and PCLESS_AGENT_FLAG to 'N' when
			// null.
			string sSQL = @"
SELECT Y.AGENT_TEL_NO, Y.AGENT_ID, Y.AGENT_NAME, Y.AGENTSTATUS, Y.PAUSESTATUS, Y.AGENT_IP, 
  CASE Y.BLENDCHGSTATUS WHEN '1' THEN 'ON' ELSE '-' END BLENDSTS, 
  CASE WHEN (Y.CALLMODE0 IN ('81','83','85','87','88','89')) THEN 'outouter' 
    WHEN (Y.CALLMODE0 IN ('80','82','84','86')) THEN 'outinner' 
    WHEN (Y.CALLMODE0 IN ('61','62','64','67','95')) THEN 'inouter' 
    WHEN (Y.CALLMODE0 IN ('60','63','65','66')) THEN 'ininner' 
    WHEN (Y.CALLMODE0 = '69') THEN 'consult' 
    WHEN (Y.CALLMODE0 IN ('70','71')) THEN 'password' 
    WHEN (Y.CALLMODE0 = '91') THEN 'confer' END CALL_MODE, 
  ISNULL(Y.CALLMODE0, '61') CALLMODE0, Y.CURCALLSTATUS0, 
  CASE Y.CUST_ID WHEN 'NONE' THEN '' WHEN '*****' THEN '' ELSE Y.CUST_ID END CUST_ID, 
  CASE WHEN (Y.DNDSTATUS = 'O') THEN 'ON' ELSE '-' END DNDSTATUS, 
  CASE Y.DEVICESTATUS 
    WHEN 'U' THEN 'Unavail' WHEN 'O' THEN 'Work' WHEN 'W' then 'Avail' ELSE '-' END DEVICESTATUS, 
  CONVERT(VARCHAR(8), GETDATE()-Y.STATECHGDT, 8) chgtime, 
  DATEDIFF(SS, Y.STATECHGDT, GETDATE()) difftime, ISNULL(Y.PCLESS_AGENT_FLAG, 'N') PCLESS_AGENT_FLAG
FROM 
(
SELECT A.CENTER_ID, A.AGENT_ID, A.AGENT_NAME, '1' PRIORITY
FROM SMC_AGENT_INFO A
WHERE A.CENTER_ID = '{0}' AND A.AREA_CODE = '{1}' AND A.PRIMARY_GID = '{2}' AND A.SECOND_GID = '{3}' 
 AND A.AGENT_SKILL NOT IN ('999','888')
UNION
SELECT CENTER_ID, AGENT_ID, AGENT_NAME, 
 CASE ISNULL(ROUTE_PRIORITY, '0') WHEN '0' THEN 10 ELSE ROUTE_PRIORITY END PRIORITY
FROM SMC_AGENT_MULTI_GROUP WHERE CENTER_ID = '{0}' 
  AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}'
) X, SMC_AGENT_MONITORING Y
WHERE X.CENTER_ID = Y.CENTER_ID AND X.AGENT_ID = Y.AGENT_ID{4}
ORDER BY Y.AGENT_ID ASC ";

			sSQL = string.Format(sSQL, SqlText(sCenter), SqlText(arrGID[0]), SqlText(arrGID[1]), SqlText(arrGID[2]), sStatus);
			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(sConn, sSQL))
			{
				Grd_Info.DataSource = ds.Tables[0].DefaultView;
				Grd_Info.DataBind();
			}
		}

		// SQL 문자열 리터럴에 넣을 값의 따옴표 처리
		private static string SqlText(string value)
		{
			// Doubles each single quote so the value stays inside a SQL string literal, e.g.
			// O'Neil becomes O''Neil; null is returned as is.
			return value == null ? value : value.Replace("'", "''");
		}

	}
}
