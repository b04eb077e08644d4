/*
 * Creates, updates, deletes and looks up result codes in SMC_GROUP_RESULT_CODE_INFO. A major code
 * is the row whose RESULT_CODE2 is '**', and its minors share its RESULT_CODE1. Page_Load
 * dispatches on tp: i, u and d run InsertCode, UpdateCode or DeleteCodeInfo, each returning 'SUCC'
 * or an error text. After success, u and q answer with one code as JSON from RetriveCodeInfo, and
 * every other tp answers with an HTML list: majors when ctp is 'u', otherwise the minors of uc. A
 * failed action sends its message as the whole response.
 */
using System;
using System.Data.SqlClient;
using System.Text;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// axGroupRltCode_Input의 요약 설명입니다.
	/// </summary>
	public class axGroupRltCode_Input : WFM70.Conductor.ConBasePage
	{
		private StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			string sType = (Request["tp"] != null ? Request["tp"] : "");
			string sResult = "SUCC";

			m_sManager = StrManager;

			if(sType == "i")
			{	// 등록
				sResult = InsertCode();
			}
			else if(sType == "u")
			{	// 수정
				sResult = UpdateCode();
			}
			else if(sType == "d")
			{	// 삭제
				sResult = DeleteCodeInfo();
			}
			// Any text other than exactly 'SUCC' skips the follow-up lookup and is written back as
			// the response.
			if (sResult.Equals("SUCC"))
			{
				string sTreeType = (Request["ctp"] != null ? Request["ctp"] : "");

				if (sType == "u" || sType == "q") {
					sResult = RetriveCodeInfo();	// 단일 Code 정보 조회
				}
				else {						// Major/Minor 리스트 보여주기
					// Insert, delete and any unrecognized tp reach this branch; ctp 'u' selects
					// the major level.
					sResult = (sTreeType == "u" ? ShowMajorCodeList() : ShowMinorCodeList());
				}
			}

			// Clearing drops anything already buffered, so the body is only sResult.
			Response.Clear();
			Response.Write(sResult);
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
			this.Load += new System.EventHandler(this.Page_Load);
		}

		/// <summary>
		/// Emits one list item per major code, with the code as anchor id and link query. When
		/// there are none, a noList div is placed inside the ul.
		/// </summary>
		private string ShowMajorCodeList()
		{
			string sConn = ConnectString;
			string sSQL = @"
SELECT RESULT_CODE1, CODE_DESC FROM SMC_GROUP_RESULT_CODE_INFO
WHERE RESULT_CODE2 = '**' ORDER BY RESULT_CODE1 ";

			StringBuilder sb = new StringBuilder();
			sb.Append("<ul id=\"CodeMain\">");
			
			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(sConn, sSQL))
			{
				int codecnt = 0;
				string sStr = "<li class=\"leaf\"><a id=\"{0}\" href=\"?uc={0}\">{1}</a><div class=\"NodeData\"></div></li>";
				while(dr.Read()){
					string sCode1 = dr["RESULT_CODE1"].ToString();
					sb.Append(string.Format(sStr, HttpUtility.HtmlAttributeEncode(sCode1), HttpUtility.HtmlEncode(dr["CODE_DESC"].ToString())));
					codecnt++;
				}
				if(codecnt == 0) sb.Append("<div class=\"noList\">No code found</div>");
			}
			sb.Append("</ul>");

			return sb.ToString();
		}

		/// <summary>
		/// Lists the minors of major uc as table rows. Each anchor id is 'minor:useFlag', e.g.
		/// '05:Y', and the hidden span repeats the flag. The cell class is 'use' for Y and 'disuse'
		/// for anything else. Link values are URL-encoded, then attribute-encoded.
		/// </summary>
		private string ShowMinorCodeList()
		{
			string sConn = ConnectString;
			string sMajor = (Request["uc"] != null ? Request["uc"] : "");
			string sSQL = @"
SELECT RESULT_CODE1, RESULT_CODE2, CODE_DESC, USE_CHK FROM SMC_GROUP_RESULT_CODE_INFO
WHERE RESULT_CODE1 = '{0}' AND RESULT_CODE2 <> '**' ORDER BY RESULT_CODE2 ";
			sSQL = string.Format(sSQL, SqlText(sMajor));

			StringBuilder sb = new StringBuilder();
			sb.Append("<table>");

			int codecnt = 0;
			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(sConn, sSQL))
			{
				string sMin = "", sUse = "";
				string sStr = "<tr><td class=\"{4}\"><span class=\"hide\">{3}</span></td><td><a id=\"{1}:{3}\" href=\"?uc={5}&lc={6}\" onclick=\"return getInf(this);\">{2}</a></td></tr>";
				while(dr.Read()){
					sMin = dr["USE_CHK"].ToString();
					sUse = sMin == "Y" ? "use" : "disuse";
					string sCode1 = dr["RESULT_CODE1"].ToString();
					string sCode2 = dr["RESULT_CODE2"].ToString();
					sb.Append(string.Format(sStr, HttpUtility.HtmlAttributeEncode(sCode1), HttpUtility.HtmlAttributeEncode(sCode2), HttpUtility.HtmlEncode(dr["CODE_DESC"].ToString()), HttpUtility.HtmlEncode(sMin), sUse,
						HttpUtility.HtmlAttributeEncode(HttpUtility.UrlEncode(sCode1)), HttpUtility.HtmlAttributeEncode(HttpUtility.UrlEncode(sCode2))));
					codecnt++;
				}
			}
			// With no rows, the opened table is dropped and only the noList div is returned.
			if(codecnt == 0) return "<div class=\"noList\">No code found</div>";
			sb.Append("</table>");

			return sb.ToString();
		}

		// 단일 Code 정보 조회(수정 또는 조회 클릭 시)
		private string RetriveCodeInfo()
		{
			string sConn = ConnectString;
			string sType = (Request["ctp"] != null ? Request["ctp"] : "");
			string sMajor = (Request["uc"] != null ? Request["uc"] : "");
			string sMinor = (Request["lc"] != null ? Request["lc"] : "");
			// sField is one of two fixed column names, so it goes into the SQL as is. With ctp
			// 'u', a major is read through its '**' row and RESULT_CODE1 is returned as id;
			// otherwise the minor uc/lc is read and RESULT_CODE2 is the id.
			string sField = (sType == "u" ? "RESULT_CODE1" : "RESULT_CODE2");

			if (sType == "u") {
				sMinor = "**";
			}

			string sSQL = @"
SELECT USE_CHK, {2}, CODE_DESC FROM SMC_GROUP_RESULT_CODE_INFO
WHERE RESULT_CODE1 = '{0}' AND RESULT_CODE2 = '{1}' ";
			sSQL = string.Format(sSQL, SqlText(sMajor), SqlText(sMinor), sField);

			StringBuilder sb = new StringBuilder();
			sb.Append("{");

			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(sConn, sSQL))
			{
				int custcnt = 0;
				if(dr.Read()){
					sb.Append("\"id\" : \"" + JsonText(dr[sField].ToString()) +"\",");
					sb.Append("\"name\" : \"" + JsonText(dr["CODE_DESC"].ToString()) +"\",");				
					sb.Append("\"use\" : \"" + JsonText(dr["USE_CHK"].ToString()) +"\"");
					custcnt++;
				}
				// A missing code still yields an object with three empty strings, so the client
				// always gets the same keys.
				if(custcnt == 0) sb.Append("\"id\":\"\",\"name\":\"\",\"use\":\"\"");
			}
			sb.Append("}");			

			return sb.ToString();
		}

		#region Assist Method

		/// <summary>
		/// With ctp 'u', the posted id becomes a major with minor '**' and use forced to Y.
		/// Otherwise id becomes a minor under major uc with the posted use flag; e.g. ctp 'l', uc
		/// 'A1', id '05' inserts row A1/05.
		/// </summary>
		private string InsertCode()
		{
			string sResult = "SUCC";
			string sType = (Request["ctp"] != null ? Request["ctp"] : "");
			string sMajor = (Request["uc"] != null ? Request["uc"] : "");
			string sMinor = (Request["lc"] != null ? Request["lc"] : "");
			string sCode = (Request["id"] != null ? Request["id"] : "");
			string sName = (Request["name"] != null ? Request["name"] : "");
			string sUse = (Request["use"] != null ? Request["use"] : "");
			string sConn = ConnectString;

			if (sType == "u") {
				sMinor = "**";
				sUse = "Y";
			}

			if (sType == "u") {
				sMajor = sCode;
			} else {
				sMinor = sCode;
			}

			// For a major, IsExistedCode matches any row with that RESULT_CODE1, so the insert is
			// refused if the major or any minor under it exists. In that case the refusal text is
			// returned instead of 'SUCC'.
			if(IsExistedCode(sConn, sMajor, sMinor))
			{
				string sMsg = m_sManager.GetStringRes("Msg_Exist_Param");
				return sResult = string.Format(sMsg, m_sManager.GetStringRes("Word_CmpCode"));
			}

			string sSQL = @"INSERT INTO SMC_GROUP_RESULT_CODE_INFO (RESULT_CODE1, RESULT_CODE2, CODE_DESC, USE_CHK) VALUES ('{0}', '{1}', '{2}', '{3}') ";
			sSQL = string.Format(sSQL, SqlText(sMajor), SqlText(sMinor), SqlText(sName), SqlText(sUse));
			
			try
			{
				WfmDbHelper.WfmExecuteNonQuery(sConn, sSQL);
				string sLog = "Code - {0}/{1} [Description:Use] -> {2}:{3}";
				sLog = string.Format(sLog, sMajor, sMinor, sName, sUse);
				// CommLib.SendLog returns SQL text, which is then executed. The log runs only
				// after the insert succeeded, and an exception in either step returns its message.
				sSQL = CommLib.SendLog(AdminID, 3, sLog);
				WfmDbHelper.WfmExecuteNonQuery(sConn, sSQL);
			}
			catch(Exception ex)
			{
				sResult = ex.Message;
			}
			return sResult;
		}

		/// <summary>
		/// Updates the description of one row, keyed as in InsertCode: id as major with '**' for
		/// ctp 'u', otherwise id as minor under uc. USE_CHK changes only when ctp is 'l'.
		/// </summary>
		private string UpdateCode()
		{
			string sResult = "SUCC";
			string sType = (Request["ctp"] != null ? Request["ctp"] : "");
			string sMajor = (Request["uc"] != null ? Request["uc"] : "");
			string sMinor = (Request["lc"] != null ? Request["lc"] : "");
			string sCode = (Request["id"] != null ? Request["id"] : "");
			string sName = (Request["name"] != null ? Request["name"] : "");
			string sUse = (Request["use"] != null ? Request["use"] : "");
			string sConn = ConnectString;

			if (sType == "u") {
				sMajor = sCode;
				sMinor = "**";
			} else {
				sMinor = sCode;
			}

			string sWhere = (sType == "l" ? ", USE_CHK = '"+SqlText(sUse)+"' " : "");
			string sSQL = @"UPDATE SMC_GROUP_RESULT_CODE_INFO SET CODE_DESC = '{0}'{1} WHERE RESULT_CODE1 = '{2}' AND RESULT_CODE2 = '{3}' ";
			sSQL = string.Format(sSQL, SqlText(sName), sWhere, SqlText(sMajor), SqlText(sMinor));

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(sConn, sSQL);
				string sLog = "Code - {0}/{1} [Description:Use] -> {2}:{3}";
				sLog = string.Format(sLog, sMajor, sMinor, sName, sUse);
				sSQL = CommLib.SendLog(AdminID, 3, sLog);
				WfmDbHelper.WfmExecuteNonQuery(sConn, sSQL);
			}
			catch(Exception ex)
			{
				sResult = ex.Message;
			}
			return sResult;
		}

		private string DeleteCodeInfo()
		{
			string sResult = "SUCC";
			string sType = (Request["ctp"] != null ? Request["ctp"] : "");
			string sMajor = (Request["uc"] != null ? Request["uc"] : "");
			string sMinor = (Request["lc"] != null ? Request["lc"] : "");
			string sConn = ConnectString;

			// 사용중인 코드는 삭제 불가
			if(IsAssignedCode(sConn, sMinor) || (sType != "l" && IsAssignedMajor(sConn, sMajor)))
			{
				string sMsg = "Cannot delete this code because it's being used by Split";
				return sResult = sMsg;
			}

			// With ctp 'l', only one minor row is deleted. Otherwise every row with RESULT_CODE1 =
			// uc is removed: the '**' row and all its minors together.
			string sWhere = (sType == "l" ? " AND RESULT_CODE2 = '"+SqlText(sMinor)+"' " : "");
			string sSQL = "DELETE SMC_GROUP_RESULT_CODE_INFO WHERE RESULT_CODE1 = '"+SqlText(sMajor)+"' "+sWhere;
			try
			{
				WfmDbHelper.WfmExecuteNonQuery(ConnectString, sSQL);
				string sLog = string.Format("Completion Code : {0} / {1}", sMajor, sMinor);
				sSQL = CommLib.SendLog(AdminID, 2, sLog);
				WfmDbHelper.WfmExecuteNonQuery(ConnectString, sSQL);
			}
			catch(Exception ex)
			{
				sResult = ex.Message;
			}
			return sResult;
		}

		private bool IsAssignedCode(string Conn, string Minor)
		{
			string sSQL = "SELECT COUNT(*) CNT FROM SMC_GROUP_RESULT_CODE WHERE RESULT_CODE2 = '{0}' ";
			sSQL = string.Format(sSQL, SqlText(Minor));

			int confg = (int)WfmDbHelper.WfmExecuteScalar(Conn, sSQL);

			return confg > 0;
		}

		private bool IsAssignedMajor(string Conn, string Major)
		{
			string sSQL = "SELECT COUNT(*) CNT FROM SMC_GROUP_RESULT_CODE WHERE RESULT_CODE1 = @major ";

			int confg = (int)WfmDbHelper.WfmExecuteScalar(Conn, sSQL, new SqlParameter("@major", Major));

			return confg > 0;
		}

		private bool IsExistedCode(string Conn, string Major, string Minor)
		{
			// '**' marks a major lookup, which drops the RESULT_CODE2 condition and so counts the
			// major together with its minors.
			string sWhere = (Minor.Equals("**") ? "" : " AND RESULT_CODE2 = '"+SqlText(Minor)+"'");
			string sSQL = "SELECT COUNT(*) CNT FROM SMC_GROUP_RESULT_CODE_INFO WHERE RESULT_CODE1 = '{0}'{1} ";
			sSQL = string.Format(sSQL, SqlText(Major), sWhere);

			int confg = (int)WfmDbHelper.WfmExecuteScalar(Conn, sSQL);

			return confg > 0;
		}

		// SQL 문자열 리터럴에 넣을 값의 따옴표 처리
		private static string SqlText(string value)
		{
			return value == null ? value : value.Replace("'", "''");
		}

		// JSON 문자열 값의 이스케이프 처리
		private static string JsonText(string value)
		{
			StringBuilder sb = new StringBuilder(value.Length);
			foreach(char c in value)
			{
				if(c == '"' || c == '\\' || c == '<' || c == '>' || c == '&' || c < ' ')
					sb.AppendFormat("\\u{0:x4}", (int)c);
				else
					sb.Append(c);
			}
			return sb.ToString();
		}

		#endregion

	}
}
