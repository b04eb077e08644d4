/*
 * Serves AJAX requests that list, show, create, rename and delete agent groups in
 * SMC_AGENT_GROUP_INFO for the current center, working only on rows whose SECOND_GID is the
 * '*****' marker. Page_Load first runs the change named by the "tp" query value, then answers with
 * an HTML list of groups or a JSON object for one group. On failure it answers with the error text
 * instead. Values read from the request are either bound as SqlParameters or have single quotes
 * doubled before they are formatted into query text.
 */
using System;
using System.Data.SqlClient;
using System.Text;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// Summary description for axPGID_Info.
	/// </summary>
	public class axPGID_Info : ConBasePage
	{
		/// <summary>
		/// Localized string lookup, set from StrManager at the start of Page_Load; ShowGroupList
		/// and DeleteGroupInfo need it to be set first.
		/// </summary>
		StringManager m_sManager;

		/// <summary>
		/// Dispatches on "tp": "i" inserts, "u" updates, "d" deletes. After a success, "u" and "q"
		/// answer with the group's JSON and every other value, including none, answers with the
		/// group list. Because "q" runs no change, rs stays "SUCC" and it always reaches
		/// RetrieveGroupInfo.
		/// </summary>
		private void Page_Load(object sender, System.EventArgs e)
		{
			string type = (Request["tp"] != null) ? Request["tp"] : "";
			string rs;

			rs = "SUCC";

			m_sManager = StrManager;

			if ( type == "i" )
			{
				rs = InsertGroupInfo();
			}
			else if ( type == "u" )
			{
				rs = UpdateGroupInfo();
			}
			else if ( type == "d" )
			{
				rs = DeleteGroupInfo();
			}

			// A change method returns either "SUCC" or a message. Any other text is written to the
			// response unchanged, so the client tells errors apart from list or JSON output by
			// content.
			if ( rs.Equals("SUCC") )
			{
				if ( type == "u" || type == "q" )
				{
					rs = RetrieveGroupInfo();
				}
				else
				{
					rs = ShowGroupList();
				}
			}

			// Clear drops any markup already buffered, so the body is only rs; End stops the rest
			// of the page lifecycle.
			Response.Clear();
			Response.Write(rs);
			Response.End();
		}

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

		/// <summary>
		/// Builds one table row per group in the area "ds", sorted by PRIMARY_GID. Each row holds a
		/// link carrying ds and gp for the client's getInf handler. All three values are
		/// HTML-encoded before they are placed into the markup.
		/// </summary>
		private string ShowGroupList()
		{
			string dsId = (Request["ds"] != null ) ? Request["ds"] : "";
			string center = CurCenter;
			string conn = ConnectString;
			string query = @"
			SELECT AREA_CODE, PRIMARY_GID, GROUP_NAME
			FROM SMC_AGENT_GROUP_INFO
			WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND SECOND_GID  = '*****' ORDER BY PRIMARY_GID ASC ";

			query = string.Format(query, center, dsId.Replace("'", "''"));

			StringBuilder rs = new StringBuilder();
			rs.Append("<table>");

			int cnt = 0;

			using ( SqlDataReader reader = WfmDbHelper.WfmExecuteReader(conn, query) )
			{
				string rowformat = "<tr><td class=\"avail\"><a href=\"?ds={0}&amp;gp={1}\" onclick=\"return getInf(this);\">{2}</a></td></tr>";

				while ( reader.Read() )
				{
					rs.Append(
						string.Format(rowformat, 
							System.Web.HttpUtility.HtmlEncode(reader["AREA_CODE"].ToString()),
							System.Web.HttpUtility.HtmlEncode(reader["PRIMARY_GID"].ToString()),
							System.Web.HttpUtility.HtmlEncode(reader["GROUP_NAME"].ToString()) ) );
					cnt++;
				}
			}

			// With no rows, the empty table is discarded and a localized "Msg_NoData" div is
			// returned.
			if ( cnt == 0 )
			{
				return "<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>";
			}


			rs.Append("</table>");

			return rs.ToString();
		}

		/// <summary>
		/// Returns {"ds","gp","name"} for the group whose PRIMARY_GID is "gp" in area "ds". When no
		/// row matches, it returns "{}".
		/// </summary>
		private string RetrieveGroupInfo()
		{
			string dsId = (Request["ds"] != null) ? Request["ds"] : "";
			string pGid = (Request["gp"] != null) ? Request["gp"] : "";
			string center = CurCenter;
			string conn = ConnectString;
			string query = @"
			SELECT GROUP_NAME, AGENT_ID FROM SMC_AGENT_GROUP_INFO 
			WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND SECOND_GID = '*****' 
			  AND PRIMARY_GID = '{2}' ";

			query = string.Format(query, center, dsId.Replace("'", "''"), pGid.Replace("'", "''"));

			StringBuilder rs = new StringBuilder();

			rs.Append("{");

			using (SqlDataReader reader = WfmDbHelper.WfmExecuteReader(conn, query) )
			{
				if ( reader.Read() )
				{
					rs.Append("\"ds\" : \"" + JsonText(dsId) + "\",");
					rs.Append("\"gp\" : \"" + JsonText(pGid) + "\",");
					rs.Append("\"name\" : \"" + JsonText(reader["GROUP_NAME"].ToString()) + "\"");
				}
			}

			rs.Append("}");

			return rs.ToString();
		}

		private static string JsonText(string s)
		{
			StringBuilder sb = new StringBuilder(s.Length);
			foreach (char c in s)
			{
				if (c == '"' || c == '\\' || c == '<' || c == '>' || c == '&' || c == '\'' || c < ' ')
					sb.AppendFormat("\\u{0:x4}", (int)c);
				else
					sb.Append(c);
			}
			return sb.ToString();
		}

		/// <summary>
		/// Renames group "gp" in area "ds". The duplicate-name check passes groupId so that the
		/// group's own current name does not count as a clash.
		/// </summary>
		private string UpdateGroupInfo()
		{
			string result = "SUCC";
			string center = CurCenter;
			string conn = ConnectString;
			string dsId = (Request["ds"] != null)? Request["ds"] : "";
			string groupId = (Request["gp"] != null)? Request["gp"] : "";
			string groupName = (Request["name"] != null)? Request["name"] : "";
			
			if ( CheckExistName(conn, center, groupId, groupName) )
			{
				return "Name is already used";
			}

			// 업데이트
			const string query = "UPDATE SMC_AGENT_GROUP_INFO SET GROUP_NAME = @name WHERE CENTER_ID = @center AND AREA_CODE = @area AND PRIMARY_GID = @pgroup AND SECOND_GID = '*****'";

			SqlParameter[] TheParams = new SqlParameter[]
				{
				new SqlParameter("@name", groupName),
				new SqlParameter("@center", center),
				new SqlParameter("@area", dsId),
				new SqlParameter("@pgroup", groupId)
				};

			// The log row is written only after the UPDATE succeeds, passing SendLog the code 3
			// (insert passes 1, delete passes 2). An exception from either statement becomes the
			// returned message, even when the UPDATE has already run.
			try
			{
				WfmDbHelper.WfmExecuteNonQuery(conn, query, TheParams);

				string strLogData;
				strLogData = string.Format("Group - ID: {0}", groupId);

				string strQry;
				strQry = CommLib.SendLog(AdminID, 3, strLogData);
				WfmDbHelper.WfmExecuteNonQuery(conn, strQry);
			}
			catch (Exception e)
			{
				result = e.Message;
			}

			return result;
		}

		/// <summary>
		/// The new id is generated before the name check. "INSERT" tells CheckExistName to compare
		/// against every group in the center.
		/// </summary>
		private string InsertGroupInfo()
		{
			string result = "SUCC";
			string center = CurCenter;
			string conn = ConnectString;
			string dsId = (Request["ds"] != null)? Request["ds"] : "";
			string groupId = GenerateNewGroupId(conn, center, dsId);
			string groupName = (Request["name"] != null)? Request["name"] : "";
			
			if ( CheckExistName(conn, center, "INSERT", groupName) )
			{
				return "Name is already used";
			}

			// 삽입
			const string query = "INSERT INTO SMC_AGENT_GROUP_INFO (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, GROUP_NAME, USE_CHK ) VALUES(@center, @area, @pgid, '*****', @name, 'Y') ";

			SqlParameter[] TheParams = new SqlParameter[]
				{
					new SqlParameter("@center", center),
					new SqlParameter("@area", dsId),
					new SqlParameter("@pgid", groupId),
					new SqlParameter("@name", groupName)
				};
			
			try
			{
				WfmDbHelper.WfmExecuteNonQuery(conn, query, TheParams);

				string strLogData;
				strLogData = string.Format("Group - ID: {0}", groupId);

				string strQry;
				strQry = CommLib.SendLog(AdminID, 1, strLogData);
				WfmDbHelper.WfmExecuteNonQuery(conn, strQry);
			}
			catch (Exception e)
			{
				result = e.Message;
			}

			return result;
		}

		/// <summary>
		/// Refuses the delete while child rows exist, returning "Msg_DeleteSubFirst" formatted with
		/// the "Word_Group" text. Otherwise it deletes the group row and writes a log row.
		/// </summary>
		private string DeleteGroupInfo()
		{
			string result = "SUCC";
			string dsId = (Request["ds"] != null) ? Request["ds"] : "";
			string pGid = (Request["gp"] != null) ? Request["gp"] : "";
			string conn = ConnectString;
			string center = CurCenter;

			int childCount = HasChildGroup(conn, center, pGid);

			if ( childCount > 0 )
			{
				string msgFormat = m_sManager.GetStringRes("Msg_DeleteSubFirst");
				return string.Format(msgFormat, m_sManager.GetStringRes("Word_Group"));
			}

			try
			{
				string query;

				query = "DELETE SMC_AGENT_GROUP_INFO WHERE CENTER_ID = @center AND AREA_CODE = @area AND PRIMARY_GID = @pgroup AND SECOND_GID = '*****' ";

				SqlParameter[] TheParams = new SqlParameter[]
					{
						new SqlParameter("@center", center),
						new SqlParameter("@area", dsId),
						new SqlParameter("@pgroup", pGid)
					};

				WfmDbHelper.WfmExecuteNonQuery(conn, query, TheParams);

				string strLogData;
				strLogData = string.Format("Division / Group - ID: {0} / {1}", dsId, pGid);

				query = CommLib.SendLog(AdminID, 2, strLogData);
				WfmDbHelper.WfmExecuteNonQuery(conn, query);
			}
			catch (Exception e)
			{
				result = e.Message;
			}

			return result;
		}

		/// <summary>
		/// Builds the id "P" + second character of the area + CommLib.GenerateAcdStyleId(third
		/// character of the highest existing PRIMARY_GID) + "00". For example, area "A1" with
		/// highest "P1300" passes "3". An area shorter than two characters becomes "A0" for both
		/// the lookup and the second character.
		/// </summary>
		private string GenerateNewGroupId(string Conn, string Center, string Division)
		{
			string div = Division;

			if (div.Length < 2)
			{// 데이터가 없을 때 기본값
				div = "A0";
			}

			string query = @"
SELECT TOP 1 ISNULL(PRIMARY_GID, 'P0000') PGID FROM SMC_AGENT_GROUP_INFO 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND SECOND_GID = '*****' ORDER BY PRIMARY_GID DESC ";

			query = string.Format(query, Center, div.Replace("'", "''"));

			string half = div.Substring(1, 1);
			string oldId = (string)WfmDbHelper.WfmExecuteScalar(Conn, query);

			// A null result is treated as "P0000". A shorter id is padded with '0' to five
			// characters, so Substring(2, 1) always has a character to read.
			if (oldId == null)
				oldId = "P0000";

			if (oldId.Length < 5)	// group id를 설정하지 않은 경우
				oldId = oldId.PadRight(5, '0');

			oldId = "P" + half + CommLib.GenerateAcdStyleId(oldId.Substring(2, 1)) + "00";

			return oldId;
		}

		/// <summary>
		/// Counts rows that share this PRIMARY_GID in the center but have a SECOND_GID other than
		/// '*****'. The match is not limited by area.
		/// </summary>
		private int HasChildGroup(string Conn, string Center, string pgid)
		{
			string query = @" SELECT count(SECOND_GID) CNT FROM SMC_AGENT_GROUP_INFO 
				WHERE PRIMARY_GID = '" + pgid.Replace("'", "''") + "' AND SECOND_GID <> '*****'  AND CENTER_ID = '" + Center + "' ";

			int childCount = (int)WfmDbHelper.WfmExecuteScalar(Conn, query);
			return childCount;
		}

		/// <summary>
		/// Returns true when a group with this name already exists in the center. Unless GroupID is
		/// "INSERT", rows whose PRIMARY_GID equals GroupID are excluded.
		/// </summary>
		private bool CheckExistName(string Conn, string Center, string GroupID, string GroupName)
		{
			string suffix = (GroupID == "INSERT") ? "" : " AND PRIMARY_GID <> '" + GroupID.Replace("'", "''") + "'";

			string query = @" SELECT COUNT(GROUP_NAME) CNT FROM SMC_AGENT_GROUP_INFO 
				WHERE CENTER_ID = '{0}' {1} AND SECOND_GID = '*****' AND GROUP_NAME = '{2}' ";

			query = string.Format(query, Center, suffix, GroupName.Replace("'", "''"));

			return ((int)WfmDbHelper.WfmExecuteScalar(Conn, query) > 0);
		}
	}
}
