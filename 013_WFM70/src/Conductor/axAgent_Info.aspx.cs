/*
 * Serves AJAX-style requests that manage the agent records of the current center. The tp query
 * value picks insert, update, delete, password reset, group detail or the plain agent listing, and
 * the response body is only the resulting text. Page_Load calls one handler and treats the literal
 * "SUCC" as success, then writes agent details as JSON, the handler's own text, or Grid_List
 * rebound to one area/primary/secondary group and rendered as an HTML table.
 * Grid_List_ItemDataBound shapes each row during that binding; it and IsExistAgent read the string
 * manager that Page_Load stores first. Writes use SQL parameters, reads build literals escaped by
 * SqlQuote, and the insert, update, delete and reset handlers each also run a work-log query from
 * CommLib.SendLog.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Text;
using System.IO;
using System.Web;
using System.Web.Configuration;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// Summary description for axAgent_Info.
	/// </summary>
	public class axAgent_Info : ConBasePage
	{
		/// <summary>
		/// Bound only to build the listing HTML; it is rendered into a string by hand, never as
		/// part of a normal page.
		/// </summary>
		protected DataGrid Grid_List;

		/// <summary>
		/// Set at the start of Page_Load, before any handler or the ItemDataBound event reads it
		/// for localized messages and headers.
		/// </summary>
		StringManager m_sManager;
		
		private void Page_Load(object sender, System.EventArgs e)
		{
			// A missing tp becomes "", which matches no handler and falls through to the plain
			// listing.
			string	T = (Request["tp"] != null) ? Request["tp"] : "";
			string	rslt = "SUCC";

			m_sManager = StrManager;
		
			// Every handler returns "SUCC" on success or other text, such as an error message, a
			// localized duplicate notice or JSON, which is written out unchanged.
			if(T == "i") // add
			{
				rslt = InsertAgentInfo();
			}
			else if(T == "u") // Update
			{
				rslt = UpdateAgentInfo();
			}
			else if(T == "d") // Delete
			{
				rslt = DeleteAgentInfo();
			}
			else if(T == "h") // Split info
			{
				// GetSplitInfo returns JSON starting with "{", so it never equals "SUCC" and is
				// written straight to the response.
				rslt = GetSplitInfo();
            }
            else if (T == "p") // reset agent password
            {
                rslt = ResetUserPassword();
            }

			if(rslt.Equals("SUCC"))
			{
				// "q" runs no handler, so rslt is still "SUCC" and the lookup alone runs; after a
				// successful update the same lookup returns the saved agent as JSON.
				if ((T == "u") || (T == "q"))
					rslt = RetrieveAgentInfo();
                else if (T == "p")
                {

                }
				else
				{
					// Reached after a successful insert or delete, or when tp matched nothing, so
					// the client gets the refreshed list of the group.
					ShowAgentList();
					System.IO.StringWriter	tw = new System.IO.StringWriter();
					System.Web.UI.HtmlTextWriter hw = new System.Web.UI.HtmlTextWriter(tw);
					// An empty result writes a localized no-data block instead of an empty table.
					if (Grid_List.Items.Count == 0)
					{
						hw.Write("<div class=\"noList\">"+ m_sManager.GetStringRes("Msg_NoData") +"</div>");
					}
					else
					{
						Grid_List.RenderControl(hw);
					}
					rslt = tw.ToString();
				}
			}
			// Clearing drops any markup buffered so far, and End stops the page, so the body holds
			// only rslt.
			Response.Clear();
			Response.Write(rslt);
			Response.End();
		}

		#region Web Form Designer generated code
		/// <summary>
		/// InitializeComponent attaches the Load and ItemDataBound handlers before base.OnInit, so
		/// they are in place when those events fire.
		/// </summary>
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
			this.Grid_List.ItemDataBound += new DataGridItemEventHandler(Grid_List_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		/// <summary>
		/// Escape a value for use inside a quoted SQL literal
		/// </summary>
		/// <param name="value"></param>
		/// <returns></returns>
		private static string SqlQuote(string value)
		{
			// Doubling each quote keeps a value inside its quoted SQL literal, for example O'Neil
			// becomes O''Neil; null gives "".
			return (value == null) ? "" : value.Replace("'", "''");
		}
		
		private void ShowAgentList()
		{		
			// The three group parts can come as separate ds/gp/sp values or, below, as one gid
			// value.
			string	aCode = (Request["ds"] != null) ? Request["ds"] : "";
			string	pGroup  = (Request["gp"] != null) ? Request["gp"] : "";
			string	sGroup  = (Request["sp"] != null) ? Request["sp"] : "";
			string[] gidarr;

			DataSet ds = null;
			string	curCenter;
			string	Conn;
			string	szQuery;

			if(Request["gid"] != null)
			{
				// gid has the form area:primary:secondary, for example "A1:P2:S3" gives area A1,
				// primary P2 and secondary S3, and it overrides ds/gp/sp.
				gidarr  = Request["gid"].Split(':');
				aCode = gidarr[0];
				pGroup  = gidarr[1];
				sGroup  = gidarr[2];
			}
			
			curCenter = CurCenter;
			Conn = ConnectString;
			// Lists the agents of one exact group in the current center, by name, leaving out
			// agents with PCLESS_AGENT_FLAG set or skill code 999 or 888; a null AGENT_ID shows as
			// NONE.
			szQuery = @"
SELECT AGENT_NAME, ISNULL(AGENT_ID, 'NONE') AGENT_ID, AREA_CODE, PRIMARY_GID, SECOND_GID,
  BLEND_USE, USE_CHK, NO_ANSWER_DISCONNECT, 
  CASE AGENT_SKILL WHEN '111' THEN 'Y' ELSE 'N' END AGENT_SKILL, SECURITY_LEVEL, 
  REMARK, CALLBACK_YN CALLBACK_YN
FROM SMC_AGENT_INFO
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}'
  AND ISNULL(PCLESS_AGENT_FLAG, 'N') = 'N' AND ISNULL(AGENT_SKILL,'000') NOT IN ('999','888')
ORDER BY AGENT_NAME ";
			szQuery = string.Format(szQuery, SqlQuote(curCenter), SqlQuote(aCode), SqlQuote(pGroup), SqlQuote(sGroup));
			
			try
			{
				ds = WfmDbHelper.WfmExecuteDataset(Conn, szQuery);
			
				Grid_List.DataSource = ds.Tables[0].DefaultView;
				// The grid builds its items during DataBind, so the DataSet can be disposed in the
				// finally block right after.
				Grid_List.DataBind();
			}
			finally
			{
				if (ds != null)
					ds.Dispose();
			}
		}
		
		/// <summary>
		/// Item Data Binding
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void Grid_List_ItemDataBound(Object sender, DataGridItemEventArgs e)
		{
			string	Header;
			string	lnkFormat;
			
			DataRowView	row;

			if(e.Item.ItemType == ListItemType.Header)
			{
				// Header cells get fixed or localized titles; cell 1 stays blank because it only
				// carries the use/disuse style.
				e.Item.Cells[1].Text = "";
				e.Item.Cells[2].Text = "ID";
				e.Item.Cells[3].Text = m_sManager.GetStringRes("Word_Name");
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Msg_Remark");
				e.Item.Cells[5].Text = "Security Level";
			}
			else if((e.Item.ItemType == ListItemType.Item) || (e.Item.ItemType == ListItemType.AlternatingItem))
			{
				row = (DataRowView)e.Item.DataItem;
				// The ID and group parts are HTML-encoded before going into the link, whose href
				// repeats the row's id and group so the client-side getInf handler can request
				// that agent.
				Header = HttpUtility.HtmlEncode(row["AGENT_ID"].ToString());
				lnkFormat = "<a href=\"?id={0}&ds={1}&gp={2}&sp={3}\" onclick=\"return getInf(this);\">{0}</a>";
				e.Item.Cells[2].Text = 
					String.Format(
					lnkFormat, 
					Header, 
					HttpUtility.HtmlEncode(row["AREA_CODE"].ToString()), 
					HttpUtility.HtmlEncode(row["PRIMARY_GID"].ToString()), 
					HttpUtility.HtmlEncode(row["SECOND_GID"].ToString()));
				// USE_CHK "Y" gives the "use" CSS class, any other value "disuse"; the cell's own
				// text is kept but wrapped in a hidden span.
				Header = (row["USE_CHK"].ToString() == "Y") ? "use" : "disuse";
				e.Item.Cells[1].Attributes.Add("class", Header);
				e.Item.Cells[1].Text = "<span class=\"hide\">" + e.Item.Cells[1].Text + "</span>";

				// The other cells keep the text their columns produced and only get a display
				// prefix, for example security level 3 shows as "- Level 3".
				e.Item.Cells[3].Text = "- " + e.Item.Cells[3].Text;
				e.Item.Cells[4].Text = "- " + e.Item.Cells[4].Text;
				e.Item.Cells[5].Text = "- Level " + e.Item.Cells[5].Text;
			}
		}

		/// <summary>
		/// Retrieve Agent information based on key
		/// </summary>
		/// <returns></returns>
		private string RetrieveAgentInfo()
		{
			string	rslt;
			string	key;
			string	gid;
			string	curCenter;
			string	gName;
			string	fgName;
			string	Conn;
			string	szQuery;

			curCenter = CurCenter;
			Conn = ConnectString;
			key = (Request["id"] != null) ? Request["id"] : "";
			// The group key is joined with ';' here, the form that GroupCach takes; HANDLEVIP is
			// 'Y' only for skill code 111, and NO_ANSWER_DISCONNECT is folded to 'P' or 'W'.
			szQuery = @"
SELECT AGENT_ID, AGENT_NAME, AREA_CODE+';'+PRIMARY_GID+';'+SECOND_GID GID, BLEND_USE, 
  MAJOR_GROUP, MINOR_GROUP, 
  AGENT_LEVEL, USE_CHK, REMARK, CALLBACK_YN, SECURITY_LEVEL, 
  CASE AGENT_SKILL WHEN '111' THEN 'Y' ELSE 'N' END HANDLEVIP, 
  CASE NO_ANSWER_DISCONNECT WHEN 'P' THEN 'P' ELSE 'W' END NO_ANSWER_DISCONNECT 
FROM SMC_AGENT_INFO 
WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}' ";
			szQuery = String.Format(szQuery, SqlQuote(curCenter), SqlQuote(key));

			StringBuilder	json = new StringBuilder();
			json.Append("{");

			using (SqlDataReader DR = WfmDbHelper.WfmExecuteReader(Conn, szQuery))
			{
				gName = "";
				gid = "";
				fgName = "";
				// With no matching agent the reply is just "{}".
				if(DR.Read())
				{
					gid = DR["GID"].ToString();
					// gName is the last group name for the key and fgName the full group names,
					// both looked up from the cached group data.
					gName = GroupCach.GetLastGroupName(curCenter, gid);
					fgName = GroupCach.GetGroupNames(Conn, curCenter, gid);

					// Each value is JavaScript-encoded so quotes or backslashes in names and
					// remarks cannot end the JSON string early.
					json.Append("\"id\":\"" + HttpUtility.JavaScriptStringEncode(key) + "\",");
					json.Append("\"name\":\"" + HttpUtility.JavaScriptStringEncode(DR["AGENT_NAME"].ToString()) + "\",");
					json.Append("\"desc\":\"" + HttpUtility.JavaScriptStringEncode(DR["REMARK"].ToString()) + "\",");
					json.Append("\"use\":\"" + HttpUtility.JavaScriptStringEncode(DR["USE_CHK"].ToString()) + "\",");
					json.Append("\"hndv\":\"" + HttpUtility.JavaScriptStringEncode(DR["HANDLEVIP"].ToString()) + "\",");
					json.Append("\"slvl\":\"" + HttpUtility.JavaScriptStringEncode(DR["SECURITY_LEVEL"].ToString()) + "\",");
					json.Append("\"noans\":\"" + HttpUtility.JavaScriptStringEncode(DR["NO_ANSWER_DISCONNECT"].ToString()) + "\",");
					// The key goes back to the client with ':' separators, the format gid takes in
					// requests, for example "A1;P2;S3" becomes "A1:P2:S3".
					json.Append("\"gid\":\"" + HttpUtility.JavaScriptStringEncode(gid.Replace(";", ":")) + "\",");
					json.Append("\"gname\":\"" + HttpUtility.JavaScriptStringEncode(gName) + "\",");
					json.Append("\"gfname\":\"" + HttpUtility.JavaScriptStringEncode(fgName) + "\"");
				}
			}
			json.Append("}");
		
			rslt = json.ToString();
			return rslt;
		}
		
		/// <summary>
		/// Check Exist Agent
		/// </summary>
		/// <param name="Conn"></param>
		/// <param name="Center"></param>
		/// <param name="AgtId"></param>
		/// <param name="AgtName"></param>
		/// <returns></returns>
		private string IsExistAgent(string Conn, string Center, string AgtId, string AgtName, bool IsNew)
		{
			string	rslt;
			string	szQuery;
			string	dupType;

			// Fetches every agent in the center that shares either the ID or the name, so one
			// query covers both duplicate checks.
			szQuery = @"
SELECT AGENT_ID, AGENT_NAME FROM SMC_AGENT_INFO WHERE CENTER_ID = '{0}' AND (AGENT_ID = '{1}' OR AGENT_NAME = '{2}') ";
			szQuery = string.Format(szQuery, SqlQuote(Center), SqlQuote(AgtId), SqlQuote(AgtName));
			
			rslt = "SUCC"; // ok;
			dupType = "";
			using (SqlDataReader DR = WfmDbHelper.WfmExecuteReader(Conn, szQuery))
			{
				string	aid;
				string	anm;
				while(DR.Read())
				{
					aid = DR["AGENT_ID"].ToString();
					anm = DR["AGENT_NAME"].ToString();
					// For a new agent any row with the same ID is a duplicate; on update that row
					// is the agent itself and is allowed.
					if (aid.Equals(AgtId))
					{
						if (IsNew)
						{
							dupType = "Agent_ID";
							break;
						}
					}
					if (anm.Equals(AgtName))
					{
						// A name clash counts only when it belongs to another ID. Example on
						// update of ID a7 named "Desk 1": row (a7, Old) is skipped, row (b2, Desk
						// 1) gives Agent_Name.
						if (!aid.Equals(AgtId))
						{
							dupType = "Agent_Name";
							break;
						}
					}
				}
			}
			// The duplicate field's localized name fills the localized "already exists" message,
			// which callers return in place of "SUCC".
			if (dupType.Length > 0)
				rslt = String.Format(m_sManager.GetStringRes("Msg_Exist_Param"), m_sManager.GetStringRes(dupType));

			return rslt;
		}

		/// <summary>
		/// Insert Agent information 
		/// </summary>
		/// <returns></returns>
		private string InsertAgentInfo()
		{
			string	rslt = "SUCC";
			string	curCenter;
			string	szQuery;
			string	Conn;
			string	aId;
			string	aName;
			string	aDesc;
			string	aUse;
			string	aSkill;
			string	aAnswer;
			string	aSecuLvl;
			MyBase64Code b64Code;
			string	passwd;
			string	gid;
			string[] garr;
			SqlParameter[]	parms;

			Conn = ConnectString;
			curCenter = CurCenter;
			// The default "::" splits into three empty strings, so garr[0] to garr[2] exist when
			// gid is absent.
			gid = (Request["gid"] != null) ? Request["gid"] : "::";
			garr = gid.Split(':');
			
			aId = (Request["id"] != null) ? Request["id"] : "";
			aName = (Request["name"] != null) ? Request["name"] : "";
			aDesc = (Request["desc"] != null) ? Request["desc"] : "";
			aSecuLvl = (Request["slvl"] != null) ? Request["slvl"] : "";
			aUse = (Request["use"] != null) ? Request["use"] : "";
			// Only "Y" turns into skill code 111; any other value, the default included, becomes
			// 000.
			aSkill = (Request["hndv"] != null) ? Request["hndv"] : "000";
			aAnswer = (Request["noans"] != null) ? Request["noans"] : "";
			
			// The duplicate check runs before the insert, and its message goes back to the client
			// unchanged.
			rslt = IsExistAgent(Conn, curCenter, aId, aName, true);
			if (!rslt.Equals("SUCC"))
				return rslt;

			aSkill = (aSkill == "Y") ? "111" : "000";
			
			b64Code = new MyBase64Code();
			// New agents start with a fixed default password, stored in the encoded form that
			// MyBase64Code produces.
			passwd = b64Code.Base64Encode("4321");
			
			// BLEND_USE is always 'N', and AGENT_LEVEL1 and ROUTE_PRIORITY1 start at '1'; the
			// other values come from the request as parameters.
			szQuery = @"
INSERT INTO SMC_AGENT_INFO 
  (AGENT_ID, AGENT_NAME, PRIMARY_GID, SECOND_GID, 
   AGENT_SKILL, BLEND_USE, SECURITY_LEVEL, PASSWORD,
   CENTER_ID, USE_CHK, AREA_CODE, REMARK, NO_ANSWER_DISCONNECT, AGENT_LEVEL1, ROUTE_PRIORITY1) 
VALUES 
  (@id, @name, @pgroup, @sgroup, @skill, 'N', @seculevel, @passwd, @center, @use, @area, @remark, @noans, '1', '1') ";

			parms = new SqlParameter[12]
			{
				new SqlParameter("@id", aId), 
				new SqlParameter("@name", aName), 
				new SqlParameter("@pgroup", garr[1]), 
				new SqlParameter("@sgroup", garr[2]), 
				new SqlParameter("@skill", aSkill), 
				new SqlParameter("@seculevel", aSecuLvl), 
				new SqlParameter("@passwd", passwd), 
				new SqlParameter("@center", curCenter),
				new SqlParameter("@area", garr[0]), 
				new SqlParameter("@use", aUse), 
				new SqlParameter("@remark", aDesc), 
				new SqlParameter("@noans", aAnswer) 
			};
			
			try
			{
				WfmDbHelper.WfmExecuteNonQuery(Conn, szQuery, parms);
				
				//   write agent-insert work log
				string msg = string.Format("Agent - Name/ID: {0}/{1}", aName, aId);
				// SendLog returns SQL text that is then executed; 1 is the log type used for
				// inserts here, 3 for updates and resets, 2 for deletes.
				szQuery =  CommLib.SendLog(AdminID, 1, msg);
				
				WfmDbHelper.WfmExecuteNonQuery(Conn, szQuery);
			}
			catch(Exception e3)
			{
				// Any database failure, in the insert or the log, returns the exception message as
				// the response text.
				rslt = e3.Message;
			}

			return rslt;
		}

		/// <summary>
		/// Update Agent information 
		/// </summary>
		/// <returns></returns>
		private string UpdateAgentInfo()
		{
			string	rslt = "SUCC";
			string	curCenter;
			string	szQuery;
			string	Conn;
			string	aId;
			string	aName;
			string	aDesc;
			string	aUse;
			string	gid;
			string	aSkill;
			string	aAnswer;
			string	aSecuLvl;
			string[] garr;
			SqlParameter[]	parms;

			Conn = ConnectString;
			curCenter = CurCenter;
			gid = (Request["gid"] != null) ? Request["gid"] : "";

			aId = (Request["id"] != null) ? Request["id"] : "";
			aName = (Request["name"] != null) ? Request["name"] : "";
			aDesc = (Request["desc"] != null) ? Request["desc"] : "";
			aSecuLvl = (Request["slvl"] != null) ? Request["slvl"] : "";
			aUse = (Request["use"] != null) ? Request["use"] : "";
			aSkill = (Request["hndv"] != null) ? Request["hndv"] : "";
			aAnswer = (Request["noans"] != null) ? Request["noans"] : "";
			
			// With IsNew false the agent may keep its own ID and only a name held by another agent
			// is rejected.
			rslt = IsExistAgent(Conn, curCenter, aId, aName, false);
			if (!rslt.Equals("SUCC"))
				return rslt;

			aSkill = (aSkill == "Y") ? "111" : "000";

			// Splits gid the same way as InsertAgentInfo: area, primary and secondary group.
			garr = gid.Split(':');
			szQuery = @"
UPDATE SMC_AGENT_INFO SET AGENT_NAME = @name, 
 AREA_CODE = @area, PRIMARY_GID = @pgroup, SECOND_GID = @sgroup, 
 AGENT_SKILL = @skill, BLEND_USE = 'N', 
 SECURITY_LEVEL = @seculevel, NO_ANSWER_DISCONNECT = @noans, 
 USE_CHK = @use, REMARK = @remark 
WHERE CENTER_ID = @center AND AGENT_ID = @id ";

			parms = new SqlParameter[11]
			{
				new SqlParameter("@id", aId), 
			    new SqlParameter("@name", aName), 
				new SqlParameter("@pgroup", garr[1]), 
				new SqlParameter("@sgroup", garr[2]), 
				new SqlParameter("@skill", aSkill), 
				new SqlParameter("@seculevel", aSecuLvl), 
				new SqlParameter("@center", curCenter),
				new SqlParameter("@area", garr[0]), 
				new SqlParameter("@use", aUse), 
				new SqlParameter("@remark", aDesc), 
				new SqlParameter("@noans", aAnswer) 
			};			

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(Conn, szQuery, parms);
				
				// The agent's name is also stored in SMC_AGENT_MULTI_GROUP, so it is updated there
				// to stay in step; that call's result becomes this method's result.
				rslt = UpdateAgentName(Conn, curCenter, aId, aName);
				
				//  write work log
				string msg = string.Format("Agent - Name/ID: {0}/{1}", aName, aId);
				szQuery =  CommLib.SendLog(AdminID, 3, msg);

				WfmDbHelper.WfmExecuteNonQuery(Conn, szQuery);
			}
			catch(Exception e3)
			{
				rslt = e3.Message;
			}

			return rslt;
		}

        /// <summary>
        /// Update Agent name in multi group information 
        /// </summary>
        /// <returns></returns>
        private string UpdateAgentName(string Conn, 
            string Center, string AgtID, string AgtName)
        {
            // Returns "SUCC" or the exception message rather than throwing, so UpdateAgentInfo can
            // pass it on.
            string rslt = "SUCC";
            string szQuery;

            szQuery = @"
UPDATE SMC_AGENT_MULTI_GROUP SET AGENT_NAME = @name
WHERE CENTER_ID = @center AND AGENT_ID = @id ";

            SqlParameter[] parms = new SqlParameter[3]
			{
				new SqlParameter("@center", Center),
			    new SqlParameter("@id", AgtID), 
				new SqlParameter("@name", AgtName) 
			};			

            try
            {
                WfmDbHelper.WfmExecuteNonQuery(Conn, szQuery, parms);
            }
            catch (Exception e3)
            {
                rslt = e3.Message;
            }

            return rslt;
        }
		
		/// <summary>
		/// Delete Agent information 
		/// </summary>
		/// <returns></returns>
		private string DeleteAgentInfo()
		{
			string	rslt = "SUCC";
			string	curCenter;
			string	Conn;
			string	aId;
			
			Conn = ConnectString;
			curCenter = CurCenter;
			aId = (Request["id"] != null) ? Request["id"] : "";

			try
			{
				string szQuery;

				szQuery = "DELETE SMC_AGENT_INFO WHERE CENTER_ID = @center AND AGENT_ID = @id ";
				SqlParameter[] parms = new SqlParameter[2]
				{
					new SqlParameter("@center", curCenter),
					new SqlParameter("@id", aId)
				};
				// The main record goes first, then the agent's multi-group rows, then the log
				// entry; an exception in the first step skips the later ones.
				WfmDbHelper.WfmExecuteNonQuery(Conn, szQuery, parms);

                rslt = DeleteMultiAgentInfo(Conn, curCenter, aId);

				//   write agent-delete work log
				string msg = string.Format("Agent - ID: {0}", aId);
				szQuery =  CommLib.SendLog(AdminID, 2, msg);

				WfmDbHelper.WfmExecuteNonQuery(Conn, szQuery);
			}
			catch(Exception e3)
			{
				rslt = e3.Message;
			}

			return rslt;
		}

		/// <summary>
		/// Get Split Info
		/// </summary>
		/// <returns></returns>
		private string GetSplitInfo()
		{
			string	rslt;
			string	key;
			string	curCenter;
			string	gName;
			string	fgName;
			string	Conn;
			string	szQuery;
			string	aCode;
			string	pGroup;
			string	sGroup;
			
			curCenter = CurCenter;
			Conn = ConnectString;
			aCode = (Request["ds"] != null) ? Request["ds"] : "";
			pGroup  = (Request["gp"] != null) ? Request["gp"] : "";
			sGroup  = (Request["sp"] != null) ? Request["sp"] : "";
			// Here the key is joined with ':' directly, and a null DEFAULT_WRAPUP_TIME shows as
			// 10.
			szQuery = @"
SELECT AREA_CODE+':'+PRIMARY_GID+':'+SECOND_GID GID, ISNULL(DEFAULT_WRAPUP_TIME, 10) DEF_WRAPUP_TIME
FROM SMC_AGENT_GROUP_INFO 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";
			szQuery = String.Format(szQuery, SqlQuote(curCenter), SqlQuote(aCode), SqlQuote(pGroup), SqlQuote(sGroup));

			StringBuilder	json = new StringBuilder();
			json.Append("{");
		   
			using (SqlDataReader DR = WfmDbHelper.WfmExecuteReader(Conn, szQuery))
			{
				key = "";
				gName = "";
				fgName = "";
				if(DR.Read())
				{
					key = DR["GID"].ToString();
					// GroupCach is keyed with ';' separators, so the ':' key is converted before
					// both lookups, for example "A1:P2:S3" becomes "A1;P2;S3".
					gName = GroupCach.GetLastGroupName(curCenter, key.Replace(':', ';'));
					fgName = GroupCach.GetGroupNames(Conn, curCenter, key.Replace(':', ';'));
					
					json.Append("\"gid\":\"" + key + "\",");
					json.Append("\"gname\":\"" + gName + "\",");
					json.Append("\"gfname\":\"" + fgName + "\",");
					
					json.Append("\"wutime\":\"" + DR["DEF_WRAPUP_TIME"].ToString() + "\"");
				}
			}
			// With no matching group the reply is just "{}".
			json.Append("}");
		   
			rslt = json.ToString();
			return rslt;
		}

        /// <summary>
        /// Reset Agent Password
        /// </summary>
        /// <returns></returns>
        private string ResetUserPassword()
        {
            string rslt;
            string id;
            MyBase64Code b64Code;

            rslt = "SUCC";  
            id = (Request["id"] != null) ? Request["id"] : "";
            
            b64Code = new MyBase64Code();
            // Resets to the same fixed default password that InsertAgentInfo gives new agents.
            string conv_newpass = b64Code.Base64Encode("4321");
            
            // Agents with skill code 999 or 888 are not matched, and neither are rows with a null
            // AGENT_SKILL, since NOT IN on NULL is not true; when no row matches, the log is still
            // written and "SUCC" returned.
            string query = @"
UPDATE SMC_AGENT_INFO SET PASSWORD = @passwd 
WHERE CENTER_ID = @center AND AGENT_ID = @id AND AGENT_SKILL NOT IN ('999', '888') ";
            SqlParameter[] parms = new SqlParameter[3]
            {
                new SqlParameter("@passwd", conv_newpass),
                new SqlParameter("@center", CurCenter),
                new SqlParameter("@id", id)
            };

            try
            {
                WfmDbHelper.WfmExecuteNonQuery(ConnectString, query, parms);

                string msg = string.Format("Reset Agent password - Agent: [{0}]", id);
                // Logged with the same type 3 that UpdateAgentInfo uses.
                query = CommLib.SendLog(AdminID, 3, msg);

                WfmDbHelper.WfmExecuteNonQuery(ConnectString, query);

            }
            catch (Exception e3)
            {
                rslt = e3.Message;
            }

            return rslt;
        }

        /// <summary>
		/// Delete Multi Agent information 
		/// </summary>
		/// <returns></returns>
        private string DeleteMultiAgentInfo(string ConnStr, string Center, string Aid)
        {
            string rslt = "SUCC";
            string aId;

            string Conn = ConnStr;
            string curCenter = Center;
            aId = Aid;

            try
            {
                string szQuery;

                // Removes every multi-group row of the agent in this center; called by
                // DeleteAgentInfo after the main record is gone.
                szQuery = "DELETE SMC_AGENT_MULTI_GROUP WHERE CENTER_ID = @center AND AGENT_ID = @id ";
                SqlParameter[] parms = new SqlParameter[2]
                {
                    new SqlParameter("@center", curCenter),
                    new SqlParameter("@id", aId)
                };
                WfmDbHelper.WfmExecuteNonQuery(Conn, szQuery, parms);
               
            }
            catch (Exception e3)
            {
                // Errors come back as the message text so DeleteAgentInfo can return them.
                rslt = e3.Message;
            }

            return rslt;
        }

 	}
}
