/*
 * Handles AJAX-style requests for phone line ports stored in SMC_LINE_INFO and writes back a
 * plain-text reply. Page_Load reads the "tp" action code and runs an insert, update or delete
 * helper, each returning "SUCC" or a message. On success it replies with a JSON record for one
 * port or an HTML grid of the ports of one type. Every change runs its SQL, then writes an
 * activity log row through CommLib.SendLog. The log is skipped if the change throws, and the
 * exception text is returned instead.
 */
using System;
using System.Data;
using System.Web;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;
using System.Text;
using WFM70.Lib;

namespace WFM70.Conductor
{
	public class axLine_Info : ConBasePage
	{
		/// <summary>
		/// Set at the start of Page_Load; the list, insert and update helpers read their message
		/// strings from it, so they must run after that assignment.
		/// </summary>
		private StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// 프로시져 선언부
			string sProc = (Request["tp"] != null) ? Request["tp"] : "";
			string sResult = "SUCC";
			m_sManager = StrManager;

			// Only one branch runs; "q" and unknown codes leave sResult at "SUCC" and go straight
			// to the reply step below.
			if (sProc == "i") // 추가
			{
				sResult = InsertPortInfo();
			}
				// 포트 정보 개별 수정
			else if (sProc == "u")
			{
				sResult = UpdatePortInfo();
			}
				// 포트 상태별(타입/노드별) 수정
			else if (sProc == "mu") // 포트 일괄 수정
			{
				sResult = UpdatePorts();
			}
				// 포트 삭제
			else if (sProc == "d") // 포트 정보 삭제
			{
				sResult = DeletePortInfo();
			}
				// 포트 일괄 삭제
			else if (sProc == "md")
			{
				sResult = DeletePorts();
			}

			// A helper's error or validation message replaces "SUCC" and is sent as the reply
			// instead of the list or record.
			if (sResult.Equals("SUCC"))
			{
				// "u" and "q" reply with the JSON record of the port named by ptp/node/snum; every
				// other code, including inserts and deletes, re-renders the grid for ptp.
				if (sProc == "u" || sProc == "q") // 개별 수정 또는 조회
				{
					sResult = RetrievePortInfo();
				}
				else
					sResult = ShowPortNums();
			}

			// Clear drops any buffered page markup so the reply is only sResult; End stops further
			// page processing.
			Response.Clear();
			Response.Write(sResult);
			Response.End();
		}

		protected override void OnInit(EventArgs e)
		{
			// The Load handler is attached before base.OnInit so it is in place when the page
			// raises Load.
			InitializeComponent();
			base.OnInit(e);
		}

		private void InitializeComponent()
		{
			this.Load += new System.EventHandler(this.Page_Load);
		}

		#region 포트 목록 조회

		/// <summary>
		/// 포트 목록 얻기
		/// </summary>
		/// <returns></returns>
		private string ShowPortNums()
		{
			// 프로시져 선언부
			string sDBConnString = ConnectString;
			string sCenter = CurCenter;
			string sPortType = (Request["ptp"] != null) ? Request["ptp"] : "";
			string sChk = (Request["chk"] != null) ? Request["chk"] : "0";
			// "chk=1" pre-checks every checkbox in the grid; any other value leaves them
			// unchecked.
			sChk = (sChk == "1") ? " checked=\"checked\"" : "";

			string sQuery = @"
SELECT TEL_NO, DEVICE_STATE, ISNULL(PBX_NO, '0') PBX_NO 
FROM SMC_LINE_INFO WHERE CENTER_ID = '{0}' AND USE_TYPE = '{1}' AND TEL_NO <> '9999'
ORDER BY PBX_NO, TEL_NO ";
			sQuery = string.Format(sQuery, SqlSafe(sCenter), SqlSafe(sPortType));

			StringBuilder sbTableList = new StringBuilder();
			sbTableList.Append("<table id=\"tb_" + HttpUtility.HtmlEncode(sPortType) + "\">");

			// pos counts cells in the current row (0 to 5); bTr records whether a <tr> is open and
			// still needs closing.
			int pos = 0;
			bool bTr = false;
			using (SqlDataReader sdr = WfmDbHelper.WfmExecuteReader(sDBConnString, sQuery))
			{
				string sUse = "";
				string sState = "";
				// Cell template: the cell id is the number, the checkbox id is node_number with
				// the port type as its value, and the link carries ptp/node/snum, the same
				// parameters RetrievePortInfo reads. Class {3} is avail/unavail and the hidden
				// span holds Y/N.
				const string sPort = "<td id=\"{2}\"><input type=\"checkbox\" id=\"{1}_{2}\" value=\"{0}\" onclick=\"cSelPort(this);\"{5} /><a href=\"?ptp={6}&node={7}&snum={8}\" class=\"{3}\" onclick=\"return getInf(this);\">{2}</a><span class=\"hide\">{4}</span></td>";
				string sNodeNo = "";
				string sTelNo = "";
				while (sdr.Read())
				{
					sUse = sdr["DEVICE_STATE"].ToString();
					// Only DEVICE_STATE "A" counts as in use ("Y", class "avail"); any other
					// value, including empty, gives "N" and "unavail".
					sUse = (sUse.Equals("A")) ? "Y" : "N";
					sState = sUse.Equals("Y") ? "avail" : "unavail";

					// A new row starts every five cells. With 7 records, cells 1 to 5 fill row
					// one; the sixth record closes it, opens row two and resets pos to 0. The loop
					// ends with pos = 2.
					if (pos % 5 == 0)
					{
						if (bTr)
						{
							sbTableList.Append("</tr>");
							bTr = false;
						}
						sbTableList.Append("<tr>");
						bTr = true;
						pos = 0;
					}
					sNodeNo = sdr["PBX_NO"].ToString();
					sTelNo = sdr["TEL_NO"].ToString();
					sbTableList.Append(string.Format(sPort,
						HttpUtility.HtmlEncode(sPortType), HttpUtility.HtmlEncode(sNodeNo), HttpUtility.HtmlEncode(sTelNo), sState, sUse, sChk,
						HttpUtility.HtmlEncode(HttpUtility.UrlEncode(sPortType)),
						HttpUtility.HtmlEncode(HttpUtility.UrlEncode(sNodeNo)),
						HttpUtility.HtmlEncode(HttpUtility.UrlEncode(sTelNo))));
					pos++;
				}
			}

			// pos is at least 1 once any record was read, so 0 here means the query returned no
			// rows and the "no data" message is sent instead of a table.
			if (pos == 0)
				return "<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>";

			if (bTr)
			{
				// Pads the last row. In the 7-record case pos is 2, so three empty cells are
				// added; with exactly 5 records pos is 5 and none are added.
				sbTableList.Append(FillEmptyCells(pos));
			}

			sbTableList.Append("</tr></table>");

			return sbTableList.ToString();
		}

		private string FillEmptyCells(int Count)
		{
			string sHtml = "";
			// Count is the number of cells already in the row, 1 to 5 from ShowPortNums, so
			// between 4 and 0 blank cells are produced.
			int size = 5 - Count;

			for (int i = 0; i < size; i++)
			{
				sHtml += "<td>&nbsp;</td>";
			}

			return sHtml;
		}

		#endregion

		#region 포트 정보

		private string RetrievePortInfo()
		{
			// 프로시져 선언부
			string sDBConnString = ConnectString;
			string sCenter = CurCenter;
			string sPortType = (Request["ptp"] != null) ? Request["ptp"] : "";
			string sNode = (Request["node"] != null) ? Request["node"] : "";
			string sPortNum = (Request["snum"] != null) ? Request["snum"] : "";

			string sQuery = @"
SELECT TEL_NO, DEVICE_INDEX, DEVICE_STATE, ISNULL(PBX_NO, '0') PBX_NO, 
 CENTER_ID, IP_ADDRESS, SYS_NO, AREA_CODE, ACD_GROUP, TRUNK_ROUTING_TYPE 
FROM SMC_LINE_INFO 
WHERE CENTER_ID = '{0}' AND USE_TYPE = '{1}' AND PBX_NO = '{2}' AND TEL_NO = '{3}' ";
			sQuery = string.Format(sQuery, SqlSafe(sCenter), SqlSafe(sPortType), SqlSafe(sNode), SqlSafe(sPortNum));

			StringBuilder strBuilder = new StringBuilder();
			// When no row matches, the reply is just "{}", so the client gets an empty object
			// rather than an error.
			strBuilder.Append("{");

			using (SqlDataReader sdr = WfmDbHelper.WfmExecuteReader(sDBConnString, sQuery))
			{
				if (sdr.Read())
				{
					// JSON 데이터 리턴
					strBuilder.Append("\"ptp\": \"" + JsonEncode(sPortType) + "\",");
					strBuilder.Append("\"use\": \"" + JsonEncode(sdr["DEVICE_STATE"].ToString()) + "\",");
					strBuilder.Append("\"sdnum\": \"" + JsonEncode(sdr["TEL_NO"].ToString()) + "\",");
					// "ednum" is always "0", because a stored port is a single number, not a
					// range.
					strBuilder.Append("\"ednum\": \"0\",");
					strBuilder.Append("\"node\": \"" + JsonEncode(sdr["PBX_NO"].ToString()) + "\",");
					strBuilder.Append("\"rrule\": \"" + JsonEncode(sdr["TRUNK_ROUTING_TYPE"].ToString()) + "\",");
					strBuilder.Append("\"sysip\": \"" + JsonEncode(sdr["IP_ADDRESS"].ToString()) + "\"");
				}
			}

			strBuilder.Append("}");

			return strBuilder.ToString();
		}
		#endregion

		#region 포트 정보 추가
		/// <summary>
		///  포트 정보 추가
		/// </summary>
		/// <returns></returns>
		private string InsertPortInfo()
		{
			// 프로시져 선언부
			string sProc = "SUCC";
			string sPortType = (Request["ptp"] != null) ? Request["ptp"] : "";
			string sNode = (Request["node"] != null) ? Request["node"] : "";
			string sNumS = (Request["snum"] != null) ? Request["snum"] : "0";
			string sNumE = (Request["enum"] != null) ? Request["enum"] : "0";
			string sIP = (Request["sysip"] != null) ? Request["sysip"] : "";
			string sIsIVR = (Request["ivrtp"] != null) ? Request["ivrtp"] : "0";
			string sUse = (Request["use"] != null) ? Request["use"] : "";
			string sRule = (Request["rrule"] != null) ? Request["rrule"] : "";

			// For IVR ports with ivrtp=1, the server's own address replaces the posted sysip
			// before the empty-IP check.
			if (sPortType == "IVR" && sIsIVR == "1")
			{
				sIP = ServerIP;
			}

			if (sPortType == "IVR" && sIP.Length < 1)
				return string.Format(m_sManager.GetStringRes("Msg_Select_Param"), "IVR Server");

			string sDBConnString = ConnectString;
			string sCenter = CurCenter;

			int nStart = CommLib.StrToInt(sNumS, 0);
			int nEnd = CommLib.StrToInt(sNumE, 0);

			// A single insert happens when enum is absent or zero, not greater than snum, or
			// written with more digits than snum. For example, snum "5" with enum "12" inserts
			// only "5". A range needs a valid end that is not longer than the start; "0101" to
			// "0105" inserts five padded numbers.
			if (nEnd == 0 || nStart >= nEnd || (sNumE.Length > sNumS.Length))
			{
				// 숫자 한개
				// 번호 첫 자리에 '0'이 들어있으면, length가 커짐
				sProc = InsertOnePort(sDBConnString, sCenter, sPortType, sNumS, sIP, sNode, sUse, sRule);
			}
			else
			{
				// 범위 INSERT
				sProc = InsertManyPorts(sDBConnString, sCenter, sPortType, sNumS, sNumE, sIP, sNode, sUse, sRule);
			}

			return sProc;
		}

		private string InsertOnePort(string Conn, string Center, string PortType,
								string Num, string SysIp, string Node, string UseChk, string Rule)
		{
			string sProc = "SUCC";

			// Duplicate check comes first; an existing number returns the formatted "exists"
			// message and nothing is inserted.
			if (IsExistLine(Conn, Center, PortType, Node, Num))
			{
				string sMsg = m_sManager.GetStringRes("Msg_Exist_Param");
				return sProc = string.Format(sMsg, "Port");
			}

			// SYS_NO is written as an empty string and AREA_CODE as '' on every new port.
			string sQuery = @"
INSERT INTO SMC_LINE_INFO (USE_TYPE, TEL_NO, 
 DEVICE_STATE, PBX_NO, SYS_NO, CENTER_ID, IP_ADDRESS, TRUNK_ROUTING_TYPE, AREA_CODE) 
VALUES (@linetype, @telno, @use, @pbxno, @ars, @center, @ip, @trunkrtype, '') ";

			SqlParameter[] oParam ={
				new SqlParameter("@linetype", PortType),
				new SqlParameter("@telno", Num),
				new SqlParameter("@use", UseChk),
				new SqlParameter("@pbxno", Node),
				new SqlParameter("@ars", ""),
				new SqlParameter("@center", Center),
				new SqlParameter("@ip", SysIp),
				new SqlParameter("@trunkrtype", Rule)
			};

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(Conn, sQuery, oParam);

				string sLog = string.Format("Port Info - Type/Port # : {0} / {1}", PortType, Num); // Port Type / Num
				// Insert logs use code 1, deletes code 2 and updates code 3. The log only runs if
				// the preceding statement did not throw.
				sQuery = CommLib.SendLog(AdminID, 1, sLog);
				WfmDbHelper.WfmExecuteNonQuery(Conn, sQuery);
			}
			catch (Exception e)
			{
				sProc = e.Message;
			}

			return sProc;
		}

		private string InsertManyPorts(string Conn, string Center, string PortType,
			string StartNum, string EndNum, string SysIp, string Node, string UseChk, string Rule)
		{
			string sProc = "SUCC";
			int start = CommLib.StrToInt(StartNum, 0);
			int end = CommLib.StrToInt(EndNum, 0);
			string sNum = "0";
			// The range includes both ends. Each number is rebuilt from the int; when snum and enum
			// have the same length, it is padded with leading zeros to that length. The first
			// InsertOnePort message that is not "SUCC" is returned.
			for (int i = start; i <= end; i++)
			{
				sNum = (StartNum.Length == EndNum.Length) ? i.ToString().PadLeft(StartNum.Length, '0') : i.ToString();
				string sRet = InsertOnePort(Conn, Center, PortType, sNum, SysIp, Node, UseChk, Rule);
				// Later numbers are still tried after a failure. For example, if the second of
				// five numbers already exists, the other four are inserted and the "exists"
				// message is returned.
				if (sProc == "SUCC") sProc = sRet;
			}

			return sProc;
		}

		#endregion

		#region 포트 정보 수정

		/// <summary>
		/// 포트 정보 수정
		/// </summary>
		/// <returns></returns>
		private string UpdatePortInfo()
		{
			// 프로시져 선언부
			string sProc = "SUCC";

			string sDBConnString = ConnectString;
			string sCenter = CurCenter;
			string sPortType = (Request["ptp"] != null) ? Request["ptp"] : "";
			string sPortNum = (Request["snum"] != null) ? Request["snum"] : "";
			string sIP = (Request["sysip"] != null) ? Request["sysip"] : "";
			string sIsIVR = (Request["ivrtp"] != null) ? Request["ivrtp"] : "0";
			string sNode = (Request["node"] != null) ? Request["node"] : "";
			string sUse = (Request["use"] != null) ? Request["use"] : "";
			string sRule = (Request["rrule"] != null) ? Request["rrule"] : "";

			// Here the IP check runs before the ivrtp substitution, so an IVR update needs a
			// non-empty sysip even when ivrtp is "1".
			if (sPortType == "IVR" && sIP.Length < 1)
			{
				return string.Format(m_sManager.GetStringRes("Msg_Select_Param"), "IVR Server");
			}

			if (sPortType == "IVR" && sIsIVR == "1")
			{
				sIP = ServerIP;
			}

			string sQuery = @"
UPDATE SMC_LINE_INFO 
 SET DEVICE_STATE = @use, PBX_NO = @pbxno, IP_ADDRESS = @ip, 
 TRUNK_ROUTING_TYPE = @trunkrtype 
WHERE CENTER_ID = @center AND USE_TYPE = @linetype AND PBX_NO = @pbxno AND TEL_NO = @telno ";

			SqlParameter[] oParam ={
				new SqlParameter("@linetype", sPortType),
				new SqlParameter("@telno", sPortNum),
				new SqlParameter("@use", sUse),
				new SqlParameter("@pbxno", sNode),
				new SqlParameter("@center", sCenter),
				new SqlParameter("@ip", sIP),
				new SqlParameter("@trunkrtype", sRule)
			};

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(sDBConnString, sQuery, oParam);

				string sLog = string.Format("Port Info - Type/Port # : {0} / {1}", sPortType, sPortNum); // Port Type / Num
				sQuery = CommLib.SendLog(AdminID, 3, sLog);
				WfmDbHelper.WfmExecuteNonQuery(sDBConnString, sQuery);
			}
			catch (Exception e)
			{
				sProc = e.Message;
			}

			return sProc;
		}

		/// <summary>
		/// 포트 상태별(포트, 노드별) 수정
		/// </summary>
		/// <returns></returns>
		private string UpdatePorts()
		{
			// 프로시져 선언부
			string sProc = "SUCC";

			string sDBConnString = ConnectString;
			string sCenter = CurCenter;
			string sPortType = (Request["ptp"] != null) ? Request["ptp"] : "";
			string sPortNum = (Request["snum"] != null) ? Request["snum"] : "";
			string sIsIVR = (Request["ivrtp"] != null) ? Request["ivrtp"] : "0";
			string sIP = (Request["sysip"] != null) ? Request["sysip"] : "";
			string sNode = (Request["node"] != null) ? Request["node"] : "";
			string sUse = (Request["use"] != null) ? Request["use"] : "";
			string sRule = (Request["rrule"] != null) ? Request["rrule"] : "";

			if (sPortType == "IVR" && sIP.Length < 1)
			{
				return string.Format(m_sManager.GetStringRes("Msg_Select_Param"), "IVR Server");
			}

			if (sPortType == "IVR" && sIsIVR == "1")
			{
				sIP = ServerIP;
			}

			string sList = (Request["lst"] != null) ? Request["lst"] : "";
			// lst is quote-escaped first; MakeMultiSelect's result is placed right after IN, so it
			// has to be a parenthesised list.
			sList = CommLib.MakeMultiSelect(SqlSafe(sList));

			string sQuery = @"
UPDATE SMC_LINE_INFO 
 SET DEVICE_STATE = @use, PBX_NO = @pbxno, IP_ADDRESS = @ip, 
 TRUNK_ROUTING_TYPE = @trunkrtype 
WHERE CENTER_ID = @center AND USE_TYPE = @linetype AND CAST(PBX_NO AS CHAR(1))+'_'+CAST(TEL_NO AS CHAR(8)) IN {0} ";
			sQuery = string.Format(sQuery, sList);

			SqlParameter[] oParam ={
				new SqlParameter("@linetype", sPortType),
				new SqlParameter("@use", sUse),
				new SqlParameter("@pbxno", sNode),
				new SqlParameter("@center", sCenter),
				new SqlParameter("@ip", sIP),
				new SqlParameter("@trunkrtype", sRule)
			};

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(sDBConnString, sQuery, oParam);

				// The log records only the snum parameter, not the list of ports that were
				// changed.
				string sLog = string.Format("Port Info - Type/Port # : {0} / {1}", sPortType, sPortNum); // Port Type / Num
				sQuery = CommLib.SendLog(AdminID, 3, sLog);
				WfmDbHelper.WfmExecuteNonQuery(sDBConnString, sQuery);
			}
			catch (Exception e)
			{
				sProc = e.Message;
			}

			return sProc;
		}

		#endregion

		#region 포트 정보 삭제

		/// <summary>
		/// 포트 정보 삭제
		/// </summary>
		/// <returns></returns>
		private string DeletePortInfo()
		{
			// 프로시져 선언부
			string sProc = "SUCC";
			string sCenter = CurCenter;
			string sDBConnString = ConnectString;
			string sPortType = (Request["ptp"] != null) ? Request["ptp"] : "";
			string sNode = (Request["node"] != null) ? Request["node"] : "";
			string sPortNum = (Request["snum"] != null) ? Request["snum"] : "";
			string sQuery = @"
DELETE SMC_LINE_INFO 
WHERE CENTER_ID = @center AND USE_TYPE = @linetype AND PBX_NO = @pbxno AND TEL_NO = @telno ";

			SqlParameter[] oParam ={
				new SqlParameter("@center", sCenter),
				new SqlParameter("@linetype", sPortType),
				new SqlParameter("@pbxno", sNode),
				new SqlParameter("@telno", sPortNum)
			};

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(sDBConnString, sQuery, oParam);

				string sLog = string.Format("Port Info - Type/Port # : {0} / {1}", sPortType, sPortNum); // Port Type / Num
				sQuery = CommLib.SendLog(AdminID, 2, sLog);
				WfmDbHelper.WfmExecuteNonQuery(sDBConnString, sQuery);
			}
			catch (Exception e)
			{
				sProc = e.Message;
			}

			return sProc;
		}

		/// <summary>
		/// 포트 정보 일괄 삭제
		/// </summary>
		/// <returns></returns>
		private string DeletePorts()
		{
			// 프로시져 선언부
			string sProc = "SUCC";
			string sCenter = CurCenter;
			string sDBConnString = ConnectString;
			string sPortType = (Request["ptp"] != null) ? Request["ptp"] : "";
			string sList = (Request["lst"] != null) ? Request["lst"] : "";
			sList = CommLib.MakeMultiSelect(SqlSafe(sList));

			string sQuery = @"
DELETE SMC_LINE_INFO 
WHERE CENTER_ID = '{0}' AND USE_TYPE = '{1}' AND CAST(PBX_NO AS CHAR(1))+'_'+CAST(TEL_NO AS CHAR(8)) IN {2} ";
			sQuery = string.Format(sQuery, SqlSafe(sCenter), SqlSafe(sPortType), sList);

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(sDBConnString, sQuery);

				// The log turns the list into readable form by dropping quotes and showing each
				// "_" as "/".
				string sLog = string.Format("Port Info - Type/(Node/Port) # : {0} / {1}", sPortType, sList.Replace("'", "").Replace("_", "/")); // Port Type / Num
				sQuery = CommLib.SendLog(AdminID, 2, sLog);
				WfmDbHelper.WfmExecuteNonQuery(sDBConnString, sQuery);
			}
			catch (Exception e)
			{
				sProc = e.Message;
			}

			return sProc;
		}
		#endregion

		#region 기타

		private bool IsExistLine(string Conn, string Center, string PortType, string Node, string Num)
		{
			string sWhere = "";
			// Only TRK ports are matched by node as well; for any other type, the same number on
			// any node or type in the center counts as existing.
			if (PortType.Equals("TRK"))
			{
				sWhere = " AND PBX_NO = '" + SqlSafe(Node) + "'";
			}

			string sQuery = "SELECT COUNT(TEL_NO) CNT FROM SMC_LINE_INFO WHERE CENTER_ID = '" + SqlSafe(Center) + "'" + sWhere + " AND TEL_NO = '" + SqlSafe(Num) + "' ";

			// COUNT returns a SQL int, which comes back boxed as Int32, so the direct cast holds.
			int nCount = (int)WfmDbHelper.WfmExecuteScalar(Conn, sQuery);

			return nCount > 0;
		}

		private static string SqlSafe(string Value)
		{
			// Doubles single quotes so a value stays inside its '...' literal, e.g. a'b becomes
			// a''b; null becomes an empty string.
			return (Value != null) ? Value.Replace("'", "''") : "";
		}

		private static string JsonEncode(string Value)
		{
			if (Value == null)
				return "";

			StringBuilder sb = new StringBuilder(Value.Length);
			foreach (char c in Value)
			{
				if (c == '"')
					sb.Append("\\\"");
				else if (c == '\\')
					sb.Append("\\\\");
				else if (c < 0x20 || c == '<' || c == '>' || c == '&')
					sb.Append("\\u" + ((int)c).ToString("x4"));
				else
					sb.Append(c);
			}
			return sb.ToString();
		}

		#endregion
	}
}
