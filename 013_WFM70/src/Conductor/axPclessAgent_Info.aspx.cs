/*
 * Serves AJAX requests for phone-only agent rows (PCLESS_AGENT_FLAG = 'Y') in SMC_AGENT_INFO.
 * Page_Load picks an action from tp (insert, update, delete or group lookup), and each action
 * returns "SUCC" or a message. On "SUCC", an update or a "q" query returns the agent as a JSON
 * object; every other success re-renders Grid_List for the requested group and returns its HTML.
 * Queries built with String.Format pass every value through EscapeSql, insert, update and delete
 * use SqlParameter, and JsonEscape is applied to the values in the hand-built JSON. Each write
 * also records an admin log row through CommLib.SendLog.
 */
using System;
using System.Data.SqlClient;
using System.Text;
using System.Web;
using System.Web.UI.WebControls;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// axPclessAgent_Info에 대한 요약 설명입니다.
	/// </summary>
	public class axPclessAgent_Info : ConBasePage
	{
		protected System.Web.UI.WebControls.DataGrid Grid_List;
		/// <summary>
		/// Set at the start of Page_Load. Grid_List_ItemDataBound and the insert messages use it,
		/// so it must be assigned before ShowAgentList binds the grid.
		/// </summary>
		private WFM70.Lib.StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// 여기에 사용자 코드를 배치하여 페이지를 초기화합니다.
			string proc = Request["tp"] != null ? Request["tp"] : "";
			string mesg = "SUCC";
			m_sManager = this.StrManager;

			if (proc == "i")
			{
				mesg = this.InsertAgentInfo();
			}
			else if (proc == "u")
			{
				mesg = this.UpdateAgentInfo();
			}
			else if (proc == "d")
			{
				mesg = this.DeleteAgentInfo();
			}
			else if (proc == "h") // Split Info
			{
				// GetSplitInfo returns JSON, never "SUCC", so its result skips the branch below
				// and is written as is; the same holds for error text from the other actions.
				mesg = this.GetSplitInfo();
			}

			if (mesg.Equals("SUCC"))
			{
				// "q" has no action above, so mesg is still "SUCC" and it goes straight to the
				// retrieve.
				if (proc == "u" || proc == "q")
				{
					// Update or Query
					mesg = this.RetrieveAgentInfo();
				}
				else
				{
					// Reached after a successful insert or delete, and for an empty or unknown tp,
					// so the client gets the refreshed list.
					this.ShowAgentList();

					System.IO.StringWriter sw = new System.IO.StringWriter();
					System.Web.UI.HtmlTextWriter htw = new System.Web.UI.HtmlTextWriter(sw);
					// When the query returns no rows, a localized no-data div is written in place
					// of the grid.
					if (Grid_List.Items.Count == 0)
					{
						htw.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
					}
					else
					{
						Grid_List.RenderControl(htw);
					}
			
					mesg = sw.ToString();
				}
			}

			Response.Clear();
			Response.Write(mesg);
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

		private static string EscapeSql(string Value)
		{
			// Doubles single quotes so a value stays inside its '{n}' literal; e.g. O'Neil becomes
			// O''Neil. Null maps to an empty string.
			return Value == null ? "" : Value.Replace("'", "''");
		}

		private static string JsonEscape(string Value)
		{
			if (Value == null)
			{
				return "";
			}

			StringBuilder sb = new StringBuilder(Value.Length);
			foreach (char c in Value)
			{
				if (c == '"' || c == '\\')
				{
					sb.Append('\\').Append(c);
				}
				else if (c < ' ' || c == '<' || c == '>' || c == '&' || c == '\'')
				{
					sb.AppendFormat("\\u{0:x4}", (int)c);
				}
				else
				{
					sb.Append(c);
				}
			}
			return sb.ToString();
		}

		private void ShowAgentList()
		{
			string center = CurCenter;
			string connstr = ConnectString;
			string sArea = Request["ds"] != null ? Request["ds"] : "";
			string sPGroup = Request["gp"] != null ? Request["gp"] : "";
			string sSGroup = Request["sp"] != null ? Request["sp"] : "";
			// A gid value overrides ds, gp and sp. It is ':'-separated and its first three parts
			// are read by index, so it needs at least three.
			if (Request["gid"] != null)
			{
				string[] strTmp = Request["gid"].Split(':');
				sArea = strTmp[0];
				sPGroup = strTmp[1];
				sSGroup = strTmp[2];
			}

			string query = @"
SELECT PCLESS_AGENT_TELNO TELNO, AGENT_NAME ANAME, ISNULL(AGENT_ID, 'NONE') AID,
  AREA_CODE, PRIMARY_GID, SECOND_GID,
  USE_CHK, BLEND_USE, PCLESS_AGENT_WRAPUP_TIME WTIME, NO_ANSWER_DISCONNECT NOANS,
  REMARK, CALLBACK_YN CALLBACK_YN
FROM SMC_AGENT_INFO
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}'
  AND PCLESS_AGENT_FLAG = 'Y'
ORDER BY AGENT_NAME ";
			query = String.Format(query, EscapeSql(center), EscapeSql(sArea), EscapeSql(sPGroup), EscapeSql(sSGroup)); 
			System.Data.DataSet adsAgent = WfmDbHelper.WfmExecuteDataset(connstr, query);

			try
			{
				// Binding raises Grid_List_ItemDataBound for each row; the DataSet is disposed
				// afterward in finally, and the grid keeps its bound items for the later render.
				this.Grid_List.DataSource = adsAgent.Tables[0].DefaultView;
				this.Grid_List.DataBind();
			}
			finally
			{
				if (adsAgent != null)
				{
					adsAgent.Dispose();
				}
			}
		}

		private string RetrieveAgentInfo()
		{
			string sID = Request["id"] != null ? Request["id"] : "";
			string center = CurCenter;
			string connstr = ConnectString;
			// HANDLEVIP maps AGENT_SKILL '111' to 'Y', the reverse of the 'Y' to "111" mapping on
			// insert and update. NO_ANSWER_DISCONNECT reports anything other than 'P' as 'W', and
			// GID joins the three group codes with ';'.
			string query = @"
SELECT AGENT_ID, AGENT_NAME, AREA_CODE, PRIMARY_GID, SECOND_GID, BLEND_USE, 
  MAJOR_GROUP, MINOR_GROUP, 
  USE_CHK, REMARK, CALLBACK_YN, AGENT_LEVEL1,
  CASE AGENT_SKILL WHEN '111' THEN 'Y' ELSE 'N' END HANDLEVIP, 
  CASE NO_ANSWER_DISCONNECT WHEN 'P' THEN 'P' ELSE 'W' END NO_ANSWER_DISCONNECT,
  PCLESS_AGENT_TELNO TELNO, PCLESS_AGENT_WRAPUP_TIME WUPTIME,
  AREA_CODE+';'+PRIMARY_GID+';'+SECOND_GID GID
FROM SMC_AGENT_INFO 
WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}' AND PCLESS_AGENT_FLAG = 'Y' ";
			query = String.Format(query, EscapeSql(center), EscapeSql(sID)); 

			StringBuilder sb = new StringBuilder();
			// If no row matches, the output is just "{}".
			sb.Append("{");
			using (SqlDataReader sqlDr = WfmDbHelper.WfmExecuteReader(connstr, query))
			{
				string gid = "";
				string lastGrp = "";
				string grpFns = "";
				if (sqlDr.Read())
				{
					gid = sqlDr["GID"].ToString();
					// GroupCach takes the ';'-joined form; the client gets the same id with ':'
					// separators below.
					lastGrp = GroupCach.GetLastGroupName(center, gid);
					grpFns = GroupCach.GetGroupNames(connstr, center, gid);
					sb.Append("\"id\":\"" + JsonEscape(sID) + "\",");
					sb.Append("\"name\":\"" + JsonEscape(sqlDr["AGENT_NAME"].ToString()) + "\",");
					sb.Append("\"desc\":\"" + JsonEscape(sqlDr["REMARK"].ToString()) + "\",");
					sb.Append("\"use\":\"" + JsonEscape(sqlDr["USE_CHK"].ToString()) + "\",");
					sb.Append("\"hndv\":\"" + JsonEscape(sqlDr["HANDLEVIP"].ToString()) + "\",");
					sb.Append("\"phno\":\"" + JsonEscape(sqlDr["TELNO"].ToString()) + "\",");
					sb.Append("\"skill\":\"" + JsonEscape(sqlDr["AGENT_LEVEL1"].ToString()) + "\",");
					sb.Append("\"noans\":\"" + JsonEscape(sqlDr["NO_ANSWER_DISCONNECT"].ToString()) + "\",");
					sb.Append("\"gid\":\"" + JsonEscape(gid.Replace(";", ":")) + "\",");
					sb.Append("\"gname\":\"" + JsonEscape(lastGrp) + "\",");
					sb.Append("\"gfname\":\"" + JsonEscape(grpFns) + "\"");
				}
			}
			sb.Append("}");
			return sb.ToString();
		}

		private string CheckExist(string Conn, string Center, string AgtId, string PhoneNo)
		{
			string rs = "NONE";
			// The first result set checks the ID within this center. The second checks the phone
			// number with no center filter, so a number used in any center counts.
			string query = @"
SELECT ISNULL(AGENT_ID, 'NONE') AID FROM SMC_AGENT_INFO 
WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}';

SELECT ISNULL(PCLESS_AGENT_TELNO, 'NONE') TELNO FROM SMC_AGENT_INFO 
WHERE PCLESS_AGENT_TELNO = '{2}' ";
			query = string.Format(query, EscapeSql(Center), EscapeSql(AgtId), EscapeSql(PhoneNo));
			using (SqlDataReader sqlDr = WfmDbHelper.WfmExecuteReader(Conn, query))
			{
				// An ID match wins and skips the phone check; e.g. both taken returns "ID", only
				// the phone taken returns "TEL", and neither returns "NONE".
				if (sqlDr.Read() && sqlDr["AID"].ToString() != "NONE")
				{
					rs = "ID";
				}

				if (rs == "NONE")
				{
					sqlDr.NextResult();
					if (sqlDr.Read() && sqlDr["TELNO"].ToString() != "NONE")
					{
						rs = "TEL";
					}
				}
			}

			return rs;
		}

		private string InsertAgentInfo()
		{
			string rs = "SUCC";
			string center = CurCenter;
			string connStr = ConnectString;
			string sID = Request["id"] != null ? Request["id"] : "";
			string sPhoneNo = Request["phno"] != null ? Request["phno"] : "";

			// Check Whether the same ID/Phone No exist
			rs = CheckExist(connStr, center, sID, sPhoneNo);
			// On a duplicate, the localized Msg_Exist_Param text is filled with the field label
			// and returned, and Page_Load writes it instead of the list.
			if (rs != "NONE")
			{
				string str1 = m_sManager.GetStringRes("Msg_Exist_Param");
				string str2 = rs == "ID" ? m_sManager.GetStringRes("Agent_ID") : m_sManager.GetStringRes("Word_TelNo");

				return rs = string.Format(str1, str2);
			}

			// No exist
			rs = "SUCC";
			// The "::" default splits into three empty strings, so the strGid[0..2] indexing below
			// still works when gid is absent.
			string gid = Request["gid"] != null ? Request["gid"] : "::";
			string name = Request["name"] != null ? Request["name"] : "";
			string desc = Request["desc"] != null ? Request["desc"] : "";
			string use = Request["use"] != null ? Request["use"] : "";
			string hndv = Request["hndv"] != null ? Request["hndv"] : "";
			string noans = Request["noans"] != null ? Request["noans"] : "";
			string sSSkill = Request["skill"] != null ? Request["skill"] : "9";
			string[] strGid = gid.Split(':');
			hndv = hndv == "Y" ? "111" : "000";
			// The wrap-up time is copied from the target group's default when the agent is
			// inserted.
			string sWrapupTime = GetDefaultWrapupTime(connStr, center, strGid[0], strGid[1], strGid[2]);
			WFM70.Lib.MyBase64Code mbc = new WFM70.Lib.MyBase64Code();
			mbc.Base64Encode("4321");
			string query = @"
INSERT INTO SMC_AGENT_INFO 
 (AGENT_ID, AGENT_NAME, PRIMARY_GID, SECOND_GID, 
   BLEND_USE, CENTER_ID, USE_CHK, AREA_CODE, REMARK, NO_ANSWER_DISCONNECT,
   PCLESS_AGENT_TELNO, PCLESS_AGENT_WRAPUP_TIME, PCLESS_AGENT_FLAG, AGENT_SKILL, AGENT_LEVEL1, ROUTE_PRIORITY1) 
VALUES 
 (@id, @name, @pgroup, @sgroup, 'N', @center, @use, @area, @remark, @noans, @telno, @wuptime, 'Y', @viphandle, @skill, '1')  ";
			SqlParameter[] sqlParams = new SqlParameter[13];
			sqlParams[0] = new SqlParameter("@id", sID);
			sqlParams[1] = new SqlParameter("@name", name);
			sqlParams[2] = new SqlParameter("@pgroup", strGid[1]);
			sqlParams[3] = new SqlParameter("@sgroup", strGid[2]);
			sqlParams[4] = new SqlParameter("@center", center);
			sqlParams[5] = new SqlParameter("@area", strGid[0]);
			sqlParams[6] = new SqlParameter("@use", use);
			sqlParams[7] = new SqlParameter("@remark", desc);
			sqlParams[8] = new SqlParameter("@noans", noans);
			sqlParams[9] = new SqlParameter("@telno", sPhoneNo);
			sqlParams[10] = new SqlParameter("@wuptime", sWrapupTime);
			sqlParams[11] = new SqlParameter("@viphandle", hndv);
			sqlParams[12] = new SqlParameter("@skill", sSSkill);

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(connStr, query, sqlParams);

				string sLog = String.Format("Agent - Name/ID: {0}/{1}", name, sID);
				// Action code 1 marks an insert; update uses 3 and delete 2. If the log write
				// throws, the inserted row stays and the exception text is returned.
				query = CommLib.SendLog(this.AdminID, 1, sLog);
				WfmDbHelper.WfmExecuteNonQuery(connStr, query);
			}
			catch (Exception err)
			{
				// Any exception's message becomes the result, so Page_Load writes it instead of
				// refreshing the list.
				rs = err.Message;
			}

			return rs;
		}

		private string GetDefaultWrapupTime(string ConnStr, string Center, string Division, string PGID, string SGID)
		{
			string connstr = ConnectString;
			// ISNULL covers a NULL column, and the null check below covers a missing group row, so
			// both cases give 10.
			string query = @"
SELECT ISNULL(DEFAULT_WRAPUP_TIME, 10) DWT FROM SMC_AGENT_GROUP_INFO 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";
			query = string.Format(query, EscapeSql(Center), EscapeSql(Division), EscapeSql(PGID), EscapeSql(SGID)); 

			object oDWT = WfmDbHelper.WfmExecuteScalar(connstr, query);
			// The direct (int) unboxing needs the scalar to be a boxed Int32; e.g. a stored 30
			// returns "30".
			int nDWT = (oDWT == null || oDWT is DBNull) ? 10 : (int)oDWT;
			return nDWT.ToString();
		}

		private string UpdateAgentInfo()
		{
			string rs = "SUCC";
			string center = CurCenter;
			string connStr = ConnectString;
			string sID = Request["id"] != null ? Request["id"] : "";
			string gid = Request["gid"] != null ? Request["gid"] : "::";
			string sPhoneNo = Request["phno"] != null ? Request["phno"] : "";
			string name = Request["name"] != null ? Request["name"] : "";
			string desc = Request["desc"] != null ? Request["desc"] : "";
			string use = Request["use"] != null ? Request["use"] : "";
			string hndv = Request["hndv"] != null ? Request["hndv"] : "";
			string noans = Request["noans"] != null ? Request["noans"] : "";
			string sSSkill = Request["skill"] != null ? Request["skill"] : "9";
			// Same mapping as insert: "Y" becomes "111", anything else "000".
			hndv = hndv == "Y" ? "111" : "000";
			string[] strGid = gid.Split(':');
			// Wrap-up time is re-read from the new group by subquery; if that group has no row,
			// the column is set to NULL.
			string query = @"
UPDATE SMC_AGENT_INFO SET AGENT_NAME = @name, 
 AREA_CODE = @area, PRIMARY_GID = @pgroup, SECOND_GID = @sgroup, 
 BLEND_USE = 'N', 
 NO_ANSWER_DISCONNECT = @noans, USE_CHK = @use, REMARK = @remark,
 PCLESS_AGENT_TELNO = @telno, 
 PCLESS_AGENT_WRAPUP_TIME = (SELECT DEFAULT_WRAPUP_TIME FROM SMC_AGENT_GROUP_INFO WHERE CENTER_ID = @center AND AREA_CODE = @area AND PRIMARY_GID = @pgroup AND SECOND_GID = @sgroup), 
 AGENT_SKILL = @viphandle, AGENT_LEVEL1 = @skill
WHERE CENTER_ID = @center AND AGENT_ID = @id ";
			SqlParameter[] sqlParams = new SqlParameter[12];
			sqlParams[0] = new SqlParameter("@id", sID);
			sqlParams[1] = new SqlParameter("@name", name);
			sqlParams[2] = new SqlParameter("@pgroup", strGid[1]);
			sqlParams[3] = new SqlParameter("@sgroup", strGid[2]);
			sqlParams[4] = new SqlParameter("@center", center);
			sqlParams[5] = new SqlParameter("@area", strGid[0]);
			sqlParams[6] = new SqlParameter("@use", use);
			sqlParams[7] = new SqlParameter("@remark", desc);
			sqlParams[8] = new SqlParameter("@noans", noans);
			sqlParams[9] = new SqlParameter("@telno", sPhoneNo);
			sqlParams[10] = new SqlParameter("@viphandle", hndv);
			sqlParams[11] = new SqlParameter("@skill", sSSkill);

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(connStr, query, sqlParams);

				string sLog = String.Format("Agent - Name/ID: {0}/{1}", name, sID);
				// Logged with action code 3.
				query = CommLib.SendLog(this.AdminID, 3, sLog);
				WfmDbHelper.WfmExecuteNonQuery(connStr, query);
			}
			catch (Exception err)
			{
				rs = err.Message;
			}

			return rs;
		}

		private string UpdateAgentName(string Conn, string Center, string AgtID, string AgtName)
		{
			string rs = "SUCC";
			// Renames every SMC_AGENT_MULTI_GROUP row for this center and agent ID, and returns
			// any exception's message as text.
			string query = @"
UPDATE SMC_AGENT_MULTI_GROUP SET AGENT_NAME = @name
WHERE CENTER_ID = @center AND AGENT_ID = @id ";
			SqlParameter[] sqlParams = new SqlParameter[3];
			sqlParams[0] = new SqlParameter("@center", Center);
			sqlParams[1] = new SqlParameter("@id", AgtID);
			sqlParams[2] = new SqlParameter("@name", AgtName);

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(Conn, query, sqlParams);
			}
			catch (Exception err)
			{
				rs = err.Message;
			}

			return rs;
		}

		private void Grid_List_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			// Cells are addressed by indexes 1 to 5, so the grid markup must define at least six
			// columns in this order.
			if (e.Item.ItemType == ListItemType.Header)
			{
				e.Item.Cells[1].Text = "";		//구분
				e.Item.Cells[2].Text = "Station";	//Station
				e.Item.Cells[3].Text = "ID";	//ID
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Word_Name");		//이름
				e.Item.Cells[5].Text = m_sManager.GetStringRes("Msg_Remark");	//비고
			}
			else if ((e.Item.ItemType == ListItemType.Item) || (e.Item.ItemType == ListItemType.AlternatingItem))
			{
				System.Data.DataRowView drv = (System.Data.DataRowView)e.Item.DataItem;
				string AgtID =  drv["AID"].ToString();
				// {0} is used twice, as the id query value and as the link text; all four values
				// are HTML-encoded before formatting.
				string sItem = "- <a href=\"?id={0}&ds={1}&gp={2}&sp={3}\" onclick=\"return getInf(this);\">{0}</a>";
				e.Item.Cells[3].Text = string.Format(sItem, HttpUtility.HtmlEncode(AgtID), HttpUtility.HtmlEncode(drv["AREA_CODE"].ToString()), HttpUtility.HtmlEncode(drv["PRIMARY_GID"].ToString()), HttpUtility.HtmlEncode(drv["SECOND_GID"].ToString()));

				// The class marks the use state; the cell's existing text is kept but wrapped in a
				// hidden span.
				sItem = drv["USE_CHK"].ToString() == "Y" ? "use" : "disuse";
				e.Item.Cells[1].Attributes.Add("class", sItem);
				e.Item.Cells[1].Text = "<span class=\"hide\">" + e.Item.Cells[1].Text + "</span>";
				e.Item.Cells[4].Text = "- " + HttpUtility.HtmlEncode(drv["ANAME"].ToString());
				e.Item.Cells[5].Text = "- " + HttpUtility.HtmlEncode(drv["REMARK"].ToString());
			}
		}

		private string DeleteAgentInfo()
		{
			string rs = "SUCC";
			string sID = Request["id"] != null ? Request["id"] : "";
			string connStr = ConnectString;
			string center = CurCenter;
			// 상담원 정보 삭제
			try
			{
				// The flag condition limits the delete to phone-only rows for this ID.
				string query = "DELETE SMC_AGENT_INFO WHERE CENTER_ID = @center AND AGENT_ID = @id AND PCLESS_AGENT_FLAG = 'Y' ";
				SqlParameter[] sqlParams = new SqlParameter[2];
				sqlParams[0] = new SqlParameter("@center", center);
				sqlParams[1] = new SqlParameter("@id", sID);
				WfmDbHelper.WfmExecuteNonQuery(connStr, query, sqlParams);

				string sLog = string.Format("Phone Only Agent - ID: {0}", sID);
				// Action code 2; the log row is written even when no row matched.
				query = CommLib.SendLog(this.AdminID, 2, sLog);
				WfmDbHelper.WfmExecuteNonQuery(connStr, query);
			}
			catch (Exception err)
			{
				rs = err.Message;
			}

			return rs;
		}

		private string DeleteMultiAgentInfo(string ConnStr, string Center, string Aid)
		{
			string rs = "SUCC";
			string sID = Aid;
			string connStr = ConnStr;
			string center = Center;
			// 상담원 정보 삭제
			try
			{
				// Removes all SMC_AGENT_MULTI_GROUP rows for the agent in this center, and returns
				// any exception's message as text.
				string query = "DELETE SMC_AGENT_MULTI_GROUP WHERE CENTER_ID = @center AND AGENT_ID = @id ";
				SqlParameter[] sqlParams = new SqlParameter[2];
				sqlParams[0] = new SqlParameter("@center", center);
				sqlParams[1] = new SqlParameter("@id", sID);
				WfmDbHelper.WfmExecuteNonQuery(connStr, query, sqlParams);
			}
			catch (Exception err)
			{
				rs = err.Message;
			}

			return rs;
		}

		private string GetSplitInfo()
		{
			string sArea = Request["ds"] != null ? Request["ds"] : "";
			string sPGroup = Request["gp"] != null ? Request["gp"] : "";
			string sSGroup = Request["sp"] != null ? Request["sp"] : "";
			string center = CurCenter;
			string connstr = ConnectString;
			// Looks the group up in SMC_AGENT_GROUP_INFO; here the GID is joined with ':'.
			string query = @"
SELECT AREA_CODE+':'+PRIMARY_GID+':'+SECOND_GID GID
FROM SMC_AGENT_GROUP_INFO 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";
			query = String.Format(query, EscapeSql(center), EscapeSql(sArea), EscapeSql(sPGroup), EscapeSql(sSGroup)); 

			StringBuilder sb = new StringBuilder();
			sb.Append("{");
			using (SqlDataReader sqlDr = WfmDbHelper.WfmExecuteReader(connstr, query))
			{
				string gid = "";
				string lastGrp = "";
				string grpFns = "";
				if (sqlDr.Read())
				{
					gid = sqlDr["GID"].ToString();
					// GroupCach expects ';' separators, so the ':' form is converted for the
					// lookups while the JSON keeps ':'.
					lastGrp = GroupCach.GetLastGroupName(center, gid.Replace(':', ';'));
					grpFns = GroupCach.GetGroupNames(connstr, center, gid.Replace(':', ';'));
					sb.Append("\"gid\":\"" + JsonEscape(gid) + "\",");
					sb.Append("\"gname\":\"" + JsonEscape(lastGrp) + "\",");
					sb.Append("\"gfname\":\"" + JsonEscape(grpFns) + "\"");
				}
			}
			// A missing group yields "{}".
			sb.Append("}");
			return sb.ToString();
		}
	}
}
