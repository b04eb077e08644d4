/*
 * Serves an AJAX endpoint that lists, reads, creates, updates and deletes second-level group rows
 * in SMC_AGENT_GROUP_INFO, keyed by center, area code, primary GID and second GID. Page_Load picks
 * the action from the tp parameter and runs the matching writer or reader. It always ends by
 * writing one plain string: an error message, a JSON object for u and q, or the rendered grid HTML
 * otherwise. Each write runs its checks, then the parameterized SQL statement, a group-cache
 * refresh for insert and update, a log statement from CommLib.SendLog, and finally a notification
 * packet to the server. The StringManager field is the shared state, set in Page_Load before
 * anything reads it.
 */
namespace WFM70.Conductor
{
	using System;
	using System.Data;
	using System.Data.SqlClient;
	using System.Text;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using WFM70.Lib;
	using System.Net.Sockets;
	using System.IO;
	using System.Management;
	using System.Configuration;

	public class axSGID_Info : ConBasePage
	{
		/// <summary>
		/// Bound in ShowSplitList; its column order fixes the cell indexes 1, 3, 4, 5 and 6 used in
		/// Grid_List_ItemDataBound.
		/// </summary>
		protected System.Web.UI.WebControls.DataGrid Grid_List;
		/// <summary>
		/// Set at the start of Page_Load, before any action or binding, because DeleteSplitInfo and
		/// the ItemDataBound handler read it.
		/// </summary>
		private StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// tp selects the action: i inserts, u updates, d deletes, q only reads; any other
			// value, including none, skips writing and goes straight to the list.
			string sMode = Request["tp"] != null ? Request["tp"] : "";
			string sResult = "SUCC";

			m_sManager = this.StrManager;
			if(sMode == "i")
			{
				sResult = this.InsertSplitInfo();
			}
			else if(sMode == "u")
			{
				sResult = this.UpdateSplitInfo();
			}
			else if(sMode == "d")
			{
				sResult = this.DeleteSplitInfo();
			}

			// A writer returns "SUCC" or an error text; only success (or "SEND_FAIL") leads to the
			// follow-up read, so any other string, such as "Name is already used", is sent back
			// unchanged as the whole response.
			if(sResult.Equals("SUCC") || sResult.Equals("SEND_FAIL"))
			{
				if(sMode == "u" || sMode == "q")
				{
					// RetrieveSplitInfo returns a bare "info":{...} member, so it is wrapped here,
					// giving for example {"result":"SUCC", "info":{"sp":"S1201",...}}.
					sResult = "{\"result\":\"" + sResult + "\", " + this.RetrieveSplitInfo() + "}";

				}
				else
				{
					// After insert, delete or an unknown mode the response is the grid's HTML, or
					// a localized no-data div when the query found no rows.
					this.ShowSplitList();
					StringWriter objSW = new StringWriter();
					HtmlTextWriter objHW = new HtmlTextWriter(objSW);

					if(Grid_List.Items.Count == 0)
					{
						objHW.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
					}
					else
					{
						this.Grid_List.RenderControl(objHW);
					}
					sResult = objSW.ToString();
				}
			}

			// Clear drops any page markup buffered so far, and End stops the page so only sResult
			// reaches the client.
			Response.Clear();
			Response.Write(sResult);
			Response.End();
		}

		#region Web Form 디자이너에서 생성한 코드
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET Web Form 디자이너에서 필요합니다.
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
			this.Grid_List.ItemDataBound += new DataGridItemEventHandler(this.Grid_List_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		/// <summary>
		/// Doubles each apostrophe so the value can sit inside a single-quoted SQL literal, e.g.
		/// O'Neil becomes O''Neil; null stays null and string.Format then prints it as empty.
		/// </summary>
		private static string Quote(string Value)
		{
			return Value == null ? null : Value.Replace("'", "''");
		}

		private static string JsonText(string Value)
		{
			if(Value == null)
			{
				return "";
			}
			StringBuilder sb = new StringBuilder(Value.Length);
			foreach(char c in Value)
			{
				if(c == '"' || c == '\\' || c == '\'' || c == '<' || c == '>' || c == '&' || c < ' ' || c == '\u2028' || c == '\u2029')
				{
					sb.AppendFormat("\\u{0:x4}", (int) c);
				}
				else
				{
					sb.Append(c);
				}
			}
			return sb.ToString();
		}

		/// <summary>
		/// Loads every second group under the requested area code (ds) and primary GID (gp) for the
		/// current center, skipping the '*****' row, and binds it to the grid. MQW defaults to 120
		/// when null, and WTARGET is the overflow target: area;pgid;sgid for state G, the telephone
		/// for T, else empty.
		/// </summary>
		private void ShowSplitList()
		{
			string s_A1 = Request["ds"] != null ? Request["ds"] : "";
			string s_GP = Request["gp"] != null ? Request["gp"] : "";
			string s_Conn = this.ConnectString;
			string s_Center = this.CurCenter;

			string s_SQL = @"
SELECT AREA_CODE, PRIMARY_GID, SECOND_GID SGID, GROUP_NAME,
  USE_CHK USE_CHK, IO_TYPE, ISNULL(WAIT_MAX_QUEUE_TIME, 120) MQW, 
  ACD_PORT_WAIT_TERM, WAIT_CENTER_ID, ISNULL(WAIT_STATE, 'N') WAIT_STATE,
  CASE ISNULL(WAIT_STATE, 'N') 
    WHEN 'G' THEN WAIT_AREA_CODE+';'+WAIT_PRIMARY_GID+';'+WAIT_SECOND_GID 
    WHEN 'T' THEN WAIT_DEST_TEL
    ELSE ''
  END WTARGET, AREA_CODE+';'+PRIMARY_GID+';'+SECOND_GID GID
FROM SMC_AGENT_GROUP_INFO
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID <> '*****'
ORDER BY AREA_CODE, PRIMARY_GID, SECOND_GID ASC ";
			s_SQL = string.Format(s_SQL, Quote(s_Center), Quote(s_A1), Quote(s_GP));

			using(DataSet objDS = WfmDbHelper.WfmExecuteDataset(s_Conn, s_SQL))
			{
				Grid_List.DataSource = objDS.Tables[0].DefaultView;
				Grid_List.DataBind();
			}
		}


		/// <summary>
		/// Reads one row by ds, gp and sp and writes its fields as JSON members; if no row matches,
		/// the result is "info":{} with no members.
		/// </summary>
		private string RetrieveSplitInfo()
		{
			string s_A1 = Request["ds"] != null ? Request["ds"] : "";
			string s_GP = Request["gp"] != null ? Request["gp"] : "";
			string s_SP = Request["sp"] != null ? Request["sp"] : "";
			string s_Center = this.CurCenter;
			string s_Conn = this.ConnectString;

			string s_SQL = @"
SELECT GROUP_NAME, USE_CHK, IO_TYPE, 
 ISNULL(ACD_PORT_WAIT_TERM, 30) APWT, ISNULL(WAIT_MAX_QUEUE_TIME, 120) MQW, ISNULL(DEFAULT_WRAPUP_TIME, 0) DWT, 
 CASE BASE_WAIT_CALL_CNT WHEN -1 THEN '' ELSE BASE_WAIT_CALL_CNT END WCC, ISNULL(RESULT_WRITE, 'N') RESULT_WRITE,
 WAIT_AREA_CODE+';'+WAIT_PRIMARY_GID+';'+WAIT_SECOND_GID WGID, ISNULL(WAIT_STATE, 'N') WAIT_STATE, WAIT_DEST_TEL,
 ISNULL(SHORT_SERVICE_TIME, 0) SHORTSVC
FROM SMC_AGENT_GROUP_INFO 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";
			s_SQL = string.Format(s_SQL, Quote(s_Center), Quote(s_A1), Quote(s_GP), Quote(s_SP));

			StringBuilder sBuffer = new StringBuilder();
			sBuffer.Append("\"info\":{");

			using(SqlDataReader objDR = WfmDbHelper.WfmExecuteReader(s_Conn, s_SQL))
			{
				string s_WState = "N";
				string s_WGID = "";
				string s_WDest = "";
				string s_OfUse = "N";
				string s_OfName = "";

				// Wait state N means no overflow, G means overflow to another group whose names
				// come from GroupCach, and any other state is treated as a telephone target.
				if (objDR.Read())
				{
					s_WState = objDR["WAIT_STATE"].ToString();
					if(s_WState == "N")
					{
						s_WGID = "";
					}
					else if(s_WState == "G")
					{
						s_WGID = objDR["WGID"].ToString();
						s_WDest = GroupCach.GetLastGroupName(s_Center, s_WGID);
						s_OfName = GroupCach.GetGroupNames(s_Conn, s_Center, s_WGID);
					}
					else
					{
						s_WGID = objDR["WAIT_DEST_TEL"].ToString();
						s_WDest = s_WGID;
					}

					// ofuse is derived rather than stored: it is "N" only when the wait state is
					// "N".
					s_OfUse = s_WState == "N" ? "N" : "Y";
					sBuffer.Append("\"sp\":\"" + JsonText(s_SP) + "\",");
					sBuffer.Append("\"name\":\"" + JsonText(objDR["GROUP_NAME"].ToString()) + "\",");
					sBuffer.Append("\"use\":\"" + JsonText(objDR["USE_CHK"].ToString()) + "\",");
					sBuffer.Append("\"io\":\"" + JsonText(objDR["IO_TYPE"].ToString()) + "\",");
					sBuffer.Append("\"wutime\":\"" + JsonText(objDR["DWT"].ToString()) + "\",");
					sBuffer.Append("\"cuse\":\"" + JsonText(objDR["RESULT_WRITE"].ToString()) + "\",");
					sBuffer.Append("\"qatime\":\"" + JsonText(objDR["APWT"].ToString()) + "\",");
					sBuffer.Append("\"sctime\":\"" + JsonText(objDR["SHORTSVC"].ToString()) + "\",");
					sBuffer.Append("\"ofuse\":\"" + JsonText(s_OfUse) + "\",");
					sBuffer.Append("\"oftime\":\"" + JsonText(objDR["MQW"].ToString()) + "\",");
					sBuffer.Append("\"oftype\":\"" + JsonText(s_WState) + "\",");
					// Semicolons from the WGID concatenation become colons, the separator the
					// insert and update paths split ofdest on, so a G target read here can be
					// posted back unchanged.
					sBuffer.Append("\"ofdest\":\"" + JsonText(s_WGID.Replace(";", ":")) + "\",");
					sBuffer.Append("\"ofname\":\"" + JsonText(s_WDest) + "\",");
					sBuffer.Append("\"offname\":\"" + JsonText(s_OfName) + "\"");
				}
			}

			sBuffer.Append("}");
			return sBuffer.ToString();
		}

		/// <summary>
		/// Builds a new second GID from the second character of the area code, the third character
		/// of the primary GID and the current highest second GID under them. Example: Division
		/// "A1", Group "P0200", highest existing "S1201" gives prefix "S12", then
		/// GenerateAcdStyleId gets "01".
		/// </summary>
		private string GenerateNewGroupId(string Conn, string Center, string Division, string Group)
		{
			string s_SQL = @"
SELECT TOP 1 ISNULL(SECOND_GID, 'S0000') AREA FROM SMC_AGENT_GROUP_INFO 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID <> '*****' ORDER BY SECOND_GID DESC ";
			s_SQL = string.Format(s_SQL, Quote(Center), Quote(Division), Quote(Group));

			string s_Div = Division;
			string s_Group = Group;
			// Short codes are replaced by zero-filled defaults so that the Substring calls below
			// cannot run past the end.
			if(s_Div.Length < 2)
			{
				s_Div = "A0";
			}
			if(s_Group.Length < 5)
			{
				s_Group = "P0000";
			}
			
			string s_NewGID = s_Div.Substring(1, 1) + s_Group.Substring(2, 1);
			string s_NewSGID = (string) WfmDbHelper.WfmExecuteScalar(Conn, s_SQL);
			// No existing second group gives "S0000", so GenerateAcdStyleId gets "00"; a shorter
			// value such as "S12" is padded to "S1200" before characters 3 and 4 are taken.
			if(s_NewSGID == null)
			{
				s_NewSGID = "S0000";
			}
			if(s_NewSGID.Length < 5)
			{
				s_NewSGID = s_NewSGID.PadRight(5, '0');
			}
			s_NewSGID = "S" + s_NewGID + CommLib.GenerateAcdStyleId(s_NewSGID.Substring(3, 2));
			return s_NewSGID;
		}

		/// <summary>
		/// ds and gp are read without a null check, so both must be sent. The name must be unique
		/// in the center before anything is written.
		/// </summary>
		private string InsertSplitInfo()
		{
			string sResult = "SUCC";
			string s_Conn = this.ConnectString;
			string s_Center = this.CurCenter;
			string s_Div = Request["ds"].ToString();
			string s_Group = Request["gp"].ToString();

			string s_NewGID = this.GenerateNewGroupId(s_Conn, s_Center, s_Div, s_Group);

			string s_Use = Request["use"] != null ? Request["use"].ToString() : "";
			string s_Name = Request["name"] != null ? Request["name"].ToString() : "";
			string s_QATime = Request["qatime"] != null ? Request["qatime"].ToString() : "";
			string s_WUTime = Request["wutime"] != null ? Request["wutime"].ToString() : "";
			string s_ShortSvcTime = Request["sctime"] != null ? Request["sctime"].ToString() : "";
			string s_IOType = Request["io"] != null ? Request["io"].ToString() : "";
			string s_UseLTCode = Request["cuse"] != null ? Request["cuse"].ToString() : "";

			string s_OFUse = Request["ofuse"] != null ? Request["ofuse"].ToString() : "";
			string s_OFType = Request["oftype"] != null ? Request["oftype"].ToString() : "";
			string s_OFDest = Request["ofdest"] != null ? Request["ofdest"].ToString() : "";
			string s_OFTime = Request["oftime"] != null ? Request["oftime"].ToString() : "";

			if(this.CheckExistName(s_Conn, s_Center, "INSERT", s_Name))
			{
				return "Name is already used";
			}

			// For overflow type G, ofdest is expected as area:pgid:sgid and is split into the
			// three WAIT_ columns while WAIT_DEST_TEL is cleared; a value without a colon becomes
			// "::", i.e. three empty parts. For other types ofdest stays as the telephone target.
			string[] arrayDest = {"", "", ""};
			if(s_OFType == "G")
			{
				if(s_OFDest.IndexOf(":") == -1) {
					s_OFDest = "::";
				}

				string[] arrayDE = s_OFDest.Split(':');
				if(arrayDE.Length == 3) {
					arrayDest = arrayDE;
					s_OFDest = "";
				}
			}

			// Turning overflow off forces WAIT_STATE to N whatever oftype was posted.
			if(s_OFUse == "N")
			{
				s_OFType = "N";
			}

			string s_SQL = @"
INSERT INTO SMC_AGENT_GROUP_INFO 
  (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, GROUP_NAME, IO_TYPE, USE_CHK, 
   ACD_PORT_WAIT_TERM, DEFAULT_WRAPUP_TIME, WAIT_MAX_QUEUE_TIME,
   WAIT_CENTER_ID, WAIT_AREA_CODE, WAIT_PRIMARY_GID, WAIT_SECOND_GID, WAIT_STATE, 
   WAIT_DEST_TEL, RESULT_WRITE, SHORT_SERVICE_TIME) 
VALUES(@center, @area, @pgid, @sgid, @name, @type, @use, @acdport, @defwutime, 
   @maxqwtime, @wcenter, @warea, @wpgid, @wsgid, @wstate, 
   @wdesttel, @userltcode, @shrtsvc) ";
			SqlParameter[] dbParams = new SqlParameter[]
			{
				new SqlParameter("@center", s_Center),
				new SqlParameter("@area", s_Div),
				new SqlParameter("@pgid", s_Group),
				new SqlParameter("@sgid", s_NewGID),
				new SqlParameter("@name", s_Name),
				new SqlParameter("@type", s_IOType),
				new SqlParameter("@use", s_Use),
				new SqlParameter("@acdport", s_QATime),
				new SqlParameter("@defwutime", s_WUTime),
				new SqlParameter("@maxqwtime", s_OFTime),
				new SqlParameter("@wcenter", s_Center),
				new SqlParameter("@warea", arrayDest[0]),
				new SqlParameter("@wpgid", arrayDest[1]),
				new SqlParameter("@wsgid", arrayDest[2]),
				new SqlParameter("@wstate", s_OFType),
				new SqlParameter("@wdesttel", s_OFDest),
				new SqlParameter("@userltcode", s_UseLTCode),
				new SqlParameter("@shrtsvc", s_ShortSvcTime)
			};
			// Steps run in order: the insert, the group-cache refresh so later name lookups see
			// the row, the log statement, then the packet. An exception at any step returns its
			// message, though a row written before it stays.
			try
			{
				WfmDbHelper.WfmExecuteNonQuery(s_Conn, s_SQL, dbParams);
				GroupCach.RefreshCacheGroup(s_Center, s_Conn);

				string s_Content = string.Format("Split Info - Division/Group/Split: {0}/{1}/{2}", s_Div, s_Group, s_NewGID);
				s_SQL = CommLib.SendLog(this.AdminID, 1, s_Content);
				WfmDbHelper.WfmExecuteNonQuery(s_Conn, s_SQL);

				sResult = this.SendPacket("A", s_Center, s_Div, s_Group, s_NewGID);
			}
			catch (Exception Ex)
			{
				sResult = Ex.Message;
			}

			return sResult;
		}

		/// <summary>
		/// Unlike insert, sp names an existing row, use and cuse default to "N", and the name check
		/// excludes this row's own second GID.
		/// </summary>
		private string UpdateSplitInfo()
		{
			string sResult = "SUCC";
			string s_Conn = this.ConnectString;
			string s_Center = this.CurCenter;
			string s_Div = Request["ds"].ToString();
			string s_Group = Request["gp"].ToString();
			string s_NewGID = Request["sp"].ToString();

			string s_Use = Request["use"] != null ? Request["use"].ToString() : "N";
			string s_Name = Request["name"] != null ? Request["name"].ToString() : "";
			string s_QATime = Request["qatime"] != null ? Request["qatime"].ToString() : "";
			string s_WUTime = Request["wutime"] != null ? Request["wutime"].ToString() : "";
			string s_ShortSvcTime = Request["sctime"] != null ? Request["sctime"].ToString() : "";
			string s_IOType = Request["io"] != null ? Request["io"].ToString() : "";
			string s_UseLTCode = Request["cuse"] != null ? Request["cuse"].ToString() : "N";

			string s_OFUse = Request["ofuse"] != null ? Request["ofuse"].ToString() : "";
			string s_OFType = Request["oftype"] != null ? Request["oftype"].ToString() : "";
			string s_OFDest = Request["ofdest"] != null ? Request["ofdest"].ToString() : "";
			string s_OFTime = Request["oftime"] != null ? Request["oftime"].ToString() : "";

			if(this.CheckExistName(s_Conn, s_Center, s_NewGID, s_Name))
			{
				return "Name is already used";
			}

			// Disabling is refused while CheckIsInUsed finds a reference; its non-empty message is
			// returned as the response.
			if(s_Use == "N")
			{
				sResult = this.CheckIsInUsed(s_Conn, s_Center, s_Div, s_Group, s_NewGID);
				if(sResult.Length > 0)
				{
					return sResult;
				}
			}

			sResult = "SUCC";
			string[] arrayDest = {"", "", ""};

			if(s_OFType == "G")
			{
				if(s_OFDest.IndexOf(":") == -1) {
					s_OFDest = "::";
				}

				string[] arrayDE = s_OFDest.Split(':');
				// Here three or more parts are accepted; only the first three are used.
				if(arrayDE.Length >= 3) {
					s_OFDest = "";
					arrayDest = arrayDE;
				}
			}

			if(s_OFUse == "N")
			{
				s_OFType = "N";
			}

			string s_SQL = @"
UPDATE SMC_AGENT_GROUP_INFO SET 
  GROUP_NAME = @name, IO_TYPE = @type, USE_CHK = @use, 
  ACD_PORT_WAIT_TERM = @acdport, DEFAULT_WRAPUP_TIME = @defwutime, WAIT_MAX_QUEUE_TIME = @maxqwtime, 
  WAIT_CENTER_ID = @wcenter, WAIT_AREA_CODE = @warea, WAIT_PRIMARY_GID = @wpgid, 
  WAIT_SECOND_GID = @wsgid, WAIT_STATE = @wstate, WAIT_DEST_TEL = @wdesttel, 
  RESULT_WRITE = @userltcode, SHORT_SERVICE_TIME = @shrtsvc
WHERE CENTER_ID = @center AND AREA_CODE = @area AND PRIMARY_GID = @pgid AND SECOND_GID = @sgid ";
			SqlParameter[] dbParams = new SqlParameter[]
			{
				new SqlParameter("@center", s_Center),
				new SqlParameter("@area", s_Div),
				new SqlParameter("@pgid", s_Group),
				new SqlParameter("@sgid", s_NewGID),
				new SqlParameter("@name", s_Name),
				new SqlParameter("@type", s_IOType),
				new SqlParameter("@use", s_Use),
				new SqlParameter("@acdport", s_QATime),
				new SqlParameter("@defwutime", s_WUTime),
				new SqlParameter("@maxqwtime", s_OFTime),
				new SqlParameter("@wcenter", s_Center),
				new SqlParameter("@warea", arrayDest[0]),
				new SqlParameter("@wpgid", arrayDest[1]),
				new SqlParameter("@wsgid", arrayDest[2]),
				new SqlParameter("@wstate", s_OFType),
				new SqlParameter("@wdesttel", s_OFDest),
				new SqlParameter("@userltcode", s_UseLTCode),
				new SqlParameter("@shrtsvc", s_ShortSvcTime)
			};
			try
			{
				WfmDbHelper.WfmExecuteNonQuery(s_Conn, s_SQL, dbParams);
				GroupCach.RefreshCacheGroup(s_Center, s_Conn);

				string s_Content = string.Format("Second Group Info - Division/Primary Group/Group : {0}/{1}/{2}", s_Div, s_Group, s_NewGID);
				s_SQL = CommLib.SendLog(this.AdminID, 3, s_Content);
				WfmDbHelper.WfmExecuteNonQuery(s_Conn, s_SQL);

				sResult = this.SendPacket("M", s_Center, s_Div, s_Group, s_NewGID);
			}
			catch (Exception Ex)
			{
				sResult = Ex.Message;
			}

			return sResult;
		}


		/// <summary>
		/// Sends one packet to ServerIP on the port in the SVR_IN_PORT app setting. The data is the
		/// action letter (A, M or D) and the center, followed by the area code, primary GID and
		/// second GID passed with widths 2, 5 and 5. The shown code returns "SUCC" whenever it does
		/// not throw.
		/// </summary>
		private string SendPacket(string ActMode, string Center, string Division, string Group, string Split)
		{
			string cIP = ServerIP;
			string sResult = "SUCC";
			S_PACKET objSPacket = new S_PACKET("MCG", "0", " ", "S", "00000", " ");

			objSPacket.Data = ActMode + Center + SockLib.GetStringStream(Division, 2) + SockLib.GetStringStream(Group, 5) + SockLib.GetStringStream(Split, 5);
			string s_Port = System.Configuration.ConfigurationSettings.AppSettings["SVR_IN_PORT"];
			SockLib.SendAndClose(cIP, objSPacket, s_Port);

			return sResult;
		}


		/// <summary>
		/// The header row gets localized captions; data rows get a link on the name, the overflow
		/// summary and a use/disuse class on the first cell.
		/// </summary>
		private void Grid_List_ItemDataBound(object sender, DataGridItemEventArgs e)
		{
			if(e.Item.ItemType == ListItemType.Header)
			{
				e.Item.Cells[1].Text = "";
				e.Item.Cells[3].Text = m_sManager.GetStringRes("Word_Name");
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Group_IO");
				e.Item.Cells[5].Text = m_sManager.GetStringRes("SysParam_TimeUntilQ");
				e.Item.Cells[6].Text = "Overflow";
			}
			else if(e.Item.ItemType == ListItemType.AlternatingItem || e.Item.ItemType == ListItemType.Item)
			{
				DataRowView drv = (DataRowView) e.Item.DataItem;

				string s_GID = drv["SGID"].ToString();
				string s_GName = drv["GROUP_NAME"].ToString();
				// The link carries the three codes the page reads as ds, gp and sp. Every value is
				// HTML-encoded, and '&' is written as &amp; inside the attribute.
				string s_Link = "<a href=\"?ds={0}&amp;gp={1}&amp;sp={2}\" title=\"{2}\" onclick=\"return getInf(this);\">{3}</a>";

				// Clicking the link runs getInf(this) with the row's three codes in the href.
				e.Item.Cells[3].Text = string.Format(s_Link, HttpUtility.HtmlEncode(drv["AREA_CODE"].ToString()), HttpUtility.HtmlEncode(drv["PRIMARY_GID"].ToString()), HttpUtility.HtmlEncode(s_GID), HttpUtility.HtmlEncode(s_GName));

				// Both locals are reused: s_GID now holds the wait state and s_Link the wait time,
				// e.g. "120sec".
				s_GID = drv["WAIT_STATE"].ToString();
				s_Link = drv["MQW"].ToString() + "sec";
				if(s_GID == "G")
				{
					string s_CenterId = this.CurCenter;
					// For G, WTARGET is area;pgid;sgid and the cache turns it into a group name,
					// giving "120sec -> name"; any state other than G or T leaves the cell as
					// bound.
					e.Item.Cells[6].Text = HttpUtility.HtmlEncode(s_Link + " -> " + GroupCach.GetLastGroupName(s_CenterId, drv["WTARGET"].ToString()));
				}
				else if(s_GID == "T")
				{
					e.Item.Cells[6].Text = HttpUtility.HtmlEncode(s_Link + " -> " + drv["WTARGET"].ToString());
				}

				s_Link = drv["USE_CHK"].ToString() == "Y" ? "use" : "disuse";
				e.Item.Cells[1].Attributes.Add("class", s_Link);
				// The original cell text stays in a hidden span, so the visible state comes from
				// the use or disuse class.
				e.Item.Cells[1].Text = "<span class=\"hide\">" + e.Item.Cells[1].Text + "</span>";
			}
		}


		/// <summary>
		/// Deletion is refused first while agents are assigned, then while CheckIsInUsed finds a
		/// reference; either refusal returns a message and writes nothing.
		/// </summary>
		private string DeleteSplitInfo()
		{
			string sResult = "SUCC";

			string s_Div = Request["ds"] != null ? Request["ds"] : "";
			string s_Group = Request["gp"] != null ? Request["gp"] : "";
			string s_Split = Request["sp"] != null ? Request["sp"] : "";
			string s_Conn = this.ConnectString;
			string s_Center = this.CurCenter;

			int iHasTrunk = this.HasAgent(s_Conn, s_Center, s_Group, s_Split);

			if(iHasTrunk > 0)
			{
				string sMsg = m_sManager.GetStringRes("Msg_DeleteSubFirst");
				return string.Format(sMsg, m_sManager.GetStringRes("Word_Agent"));
			}

			sResult = this.CheckIsInUsed(s_Conn, s_Center, s_Div, s_Group, s_Split);
			if(sResult.Length > 0)
			{
				return sResult;
			}
			sResult = "SUCC";

			try
			{
				string s_SQL;
				s_SQL = "DELETE SMC_AGENT_GROUP_INFO WHERE CENTER_ID = @center AND AREA_CODE = @area AND PRIMARY_GID = @pgid AND SECOND_GID = @sgid ";
				SqlParameter[] dbParams = new SqlParameter[]
				{
					new SqlParameter("@center", s_Center),
					new SqlParameter("@area", s_Div),
					new SqlParameter("@pgid", s_Group),
					new SqlParameter("@sgid", s_Split)
				};
				// Only after the delete succeeds are the log statement and the D packet sent.
				WfmDbHelper.WfmExecuteNonQuery(s_Conn, s_SQL, dbParams);

				string s_Content = string.Format("Division/Group/Split - ID: {0}/{1}/{2}", s_Div, s_Group, s_Split);
				s_SQL = CommLib.SendLog(this.AdminID, 2, s_Content);
				WfmDbHelper.WfmExecuteNonQuery(s_Conn, s_SQL);

				sResult = this.SendPacket("D", s_Center, s_Div, s_Group, s_Split);
			}
			catch (Exception Ex)
			{
				sResult = Ex.Message;
			}

			return sResult;
		}


		/// <summary>
		/// Counts agents in SMC_AGENT_INFO whose center, primary GID and second GID match; any
		/// count above zero blocks deletion.
		/// </summary>
		private int HasAgent(string Conn, string Center, string PGid, string SGid)
		{
			string sSql;
			sSql = " SELECT count(AGENT_ID) CNT FROM SMC_AGENT_INFO WHERE CENTER_ID = '" + Quote(Center) + "' AND PRIMARY_GID = '" + Quote(PGid) + "' AND SECOND_GID = '" + Quote(SGid) + "' ";
			int iCnt = (int)WfmDbHelper.WfmExecuteScalar(Conn, sSql);
			
			return iCnt;
		}


		/// <summary>
		/// SplitID "INSERT" means no row to exclude; any other value is the second GID being
		/// updated, which is left out so a row may keep its own name. Example: renaming S1201 to
		/// "Sales" fails only if another row in the center, other than the '*****' row, is already
		/// called "Sales".
		/// </summary>
		private bool CheckExistName(string Conn, string Center, string SplitID, string SplitName)
		{
			string sWhere = SplitID == "INSERT" ? "" : " AND SECOND_GID <> '" + Quote(SplitID) + "'";
			string s_SQL = @"SELECT COUNT(GROUP_NAME) CNT FROM SMC_AGENT_GROUP_INFO 
WHERE CENTER_ID = '{0}' AND SECOND_GID <> '*****'{1} AND GROUP_NAME = '{2}' ";
			s_SQL = string.Format(s_SQL, Quote(Center), sWhere, Quote(SplitName));

			int sCnt = (int)WfmDbHelper.WfmExecuteScalar(Conn, s_SQL);
			return sCnt > 0;
		}


		/// <summary>
		/// Runs one batch of four queries and reads them in order, so each NextResult call must
		/// stay between the reads. Only the first row of each result counts. It returns an empty
		/// string when nothing references the group, else a message listing each referring feature
		/// on its own line.
		/// </summary>
		private string CheckIsInUsed(string Conn, string Center, string Division, string Group, string Split)
		{
			string s_Msg = "";
			string s_SQL = @"
SELECT VALUE FROM SMC_INI WHERE KEYWORD = 'DEFAULTGROUP'

SELECT ISNULL(SECOND_GID, '') SGID FROM SMC_VMS_SVC
WHERE USE_CHK = 'Y' AND CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' 

SELECT ISNULL(WAIT_SECOND_GID, '') SGID FROM SMC_AGENT_GROUP_INFO
WHERE WAIT_STATE = 'G' AND WAIT_CENTER_ID = '{0}' AND WAIT_AREA_CODE = '{1}' AND WAIT_PRIMARY_GID = '{2}' AND WAIT_SECOND_GID = '{3}'

SELECT ISNULL(DEST_SECOND_GID, '') SGID FROM SMC_ROUTE_DNIS_ANI
WHERE DEST_FLAG = 'G' AND DEST_CENTER_ID = '{0}' AND DEST_AREA_CODE = '{1}' AND DEST_PRIMARY_GID = '{2}' AND DEST_SECOND_GID = '{3}' ";
			s_SQL = string.Format(s_SQL, Quote(Center), Quote(Division), Quote(Group), Quote(Split));

			string s_Result = "";
			string s_Value = "";
			using(SqlDataReader objDR = WfmDbHelper.WfmExecuteReader(Conn, s_SQL))
			{
				if(objDR.Read())
				{
					// The DEFAULTGROUP setting holds the codes joined with no separator, so it is
					// compared with center, area, primary and second GID concatenated the same
					// way.
					s_Result = objDR["VALUE"].ToString();
					s_Value = Center + Division + Group + Split;
					if(s_Result.Equals(s_Value))
					{
						s_Msg = "\n  - Default Split";
					}
				}

				objDR.NextResult();

				if(objDR.Read())
				{
					s_Result = objDR["SGID"].ToString();
					// ISNULL gives an empty string for a null second GID; only a value longer than
					// one character counts as a reference.
					if(s_Result.Length > 1)
					{
						s_Msg += "\n  - IVR Service";
					}
				}

				objDR.NextResult();

				if(objDR.Read())
				{
					s_Result = objDR["SGID"].ToString();
					if(s_Result.Length > 1)
					{
						s_Msg += "\n  - Overflow Destination";
					}
				}

				objDR.NextResult();

				if(objDR.Read())
				{
					s_Result = objDR["SGID"].ToString();
					if(s_Result.Length > 1)
					{
						s_Msg += "\n  - DID/CLI Routing";
					}
				}
			}

			if(s_Msg.Length > 0)
			{
				s_Msg = "Can't make disable or delete this Split because it is referenced by \n" + s_Msg;
			}

			return s_Msg;
		}
	}
}
