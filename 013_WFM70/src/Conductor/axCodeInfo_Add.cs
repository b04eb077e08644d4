/*
 * Serves AJAX requests for managing IVR server entries in SMC_DEVICE_INFO, choosing the action
 * from the "tp" request value and writing plain text back instead of a normal page. Insert, update
 * and delete each return "SUCC" or an error message. After a successful insert or delete,
 * Page_Load rebinds Grid_List through ShowSystemList and returns its rendered HTML. After an
 * update, or a "q" query, it returns one server's fields as a JSON object. Update and delete also
 * rewrite the IP stored in SMC_LINE_INFO and in the EMERGENCYRECORD rows of SMC_INI, so those
 * tables keep matching the device row.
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
	public class axCodeInfo_Add : ConBasePage
	{
		/// <summary>
		/// Bound only by ShowSystemList; its ItemDataBound handler rewrites each row before
		/// Page_Load renders the grid to a string.
		/// </summary>
		protected System.Web.UI.WebControls.DataGrid Grid_List;

		/// <summary>
		/// Set at the start of Page_Load, before any handler reads it, so localized strings are
		/// available to every path.
		/// </summary>
		WFM70.Lib.StringManager m_sManager	= null;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// A missing "tp" becomes "", which no branch matches, so rHTML stays "SUCC" and the
			// plain server list is returned.
			string req	= Request["tp"]!=null ?Request["tp"]:"";
			string rHTML= "SUCC";

			m_sManager	= this.StrManager;

			if(req == "i" ) {
				rHTML			= InsertServerInfo();
			} else if( req == "u") {
				rHTML			= UpdateServerInfo();
			} else if( req == "h") {
				// The "h" check answers on its own and ends the response here, so the list-refresh
				// code below never runs for it.
				rHTML			= IsUsedCRSrv();
				Response.Clear();
				Response.Write(rHTML);
				Response.End();
			} else if( req == "d") {
				rHTML			= DeleteServerInfo();
			}

			// Any other result is an error or duplicate message and is written back unchanged. "q"
			// has no branch above, so it arrives here with "SUCC" and goes straight to the
			// single-server lookup.
			if( rHTML.Equals("SUCC") ) {
				// 조회명령은 SUCC이 없다. 다시 한번 알림. 
				// 리턴값이 SUCC 일때에는 해당 리스트를 다시 불러와야 한다.
				if(req == "u" || req == "q") {
					rHTML		= RetrieveServerInfo();
				} else {
					ShowSystemList();
					System.IO.StringWriter sw	= new StringWriter();
					HtmlTextWriter htw			= new HtmlTextWriter(sw);
					if( Grid_List.Items.Count == 0 ) {
						htw.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
					} else {
						Grid_List.RenderControl(htw);
					}
					rHTML		= sw.ToString();
				}
			}

			Response.Clear();
			Response.Write( rHTML );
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
		/// Doubles single quotes so a value can sit inside a quoted SQL literal, and turns null
		/// into "". For example, O'Neil becomes O''Neil.
		/// </summary>
		private static string SqlText(string val)
		{
			return val == null ? "" : val.Replace("'", "''");
		}

		private void ShowSystemList()
		{
			string strCenter	= CurCenter;
			string strConn		= ConnectString;

			// LINECNT comes from an uncorrelated subquery, so every row carries the same total
			// count of IVR lines. GID joins the major and minor codes with ';'.
			string strSql		= @"
SELECT A.MAJOR_CD, A.MINOR_CD, A.CODE_DESC, A.USE_YN, 
 A.MAJOR_CD+';'+A.MINOR_CD GID,
 A.REMARK1 IPADDR, 
(
  SELECT COUNT(*) FROM SMC_LINE_INFO WHERE USE_TYPE = 'IVR'
) LINECNT
FROM SMC_DEVICE_INFO A
WHERE A.CENTER_ID = '{0}' AND A.MAJOR_CD = 'IVR' ORDER BY A.CODE_DESC ";
			strSql		= string.Format(strSql, strCenter);

			using (DataSet ds = WfmDbHelper.WfmExecuteDataset(strConn, strSql)) {
				Grid_List.DataSource	= ds.Tables[0].DefaultView;
				Grid_List.DataBind();
			}
		}

		/// <summary>
		/// Looks up the device by the "ip" request value and builds a JSON object by hand. If no
		/// row matches, the result is just "{}". Only the name is JavaScript-encoded. "preip"
		/// repeats the current IP so the client can send it back as the old key when it posts an
		/// update.
		/// </summary>
		private string RetrieveServerInfo()
		{
			string strType			= "IVR";
			string strSvrIP			= Request["ip"]!=null ?Request["ip"]:"";
			string strConn			= ConnectString;

			string strSql			= "SELECT MAJOR_CD,MINOR_CD,CODE_DESC,REMARK1, REMARK2, USE_YN "
									+ "FROM SMC_DEVICE_INFO WHERE MAJOR_CD = '" + strType 
									+ "' AND REMARK1 = '" + SqlText(strSvrIP) + "' ";

			System.Text.StringBuilder sb	= new System.Text.StringBuilder();

			sb.Append("{");
			using( System.Data.SqlClient.SqlDataReader reader = WfmDbHelper.WfmExecuteReader(strConn, strSql)) {
				if( reader.Read() ) {
					sb.Append("\"name\" : \"" + HttpUtility.JavaScriptStringEncode(reader["CODE_DESC"].ToString()) + "\",");
					sb.Append("\"use\" : \"" + reader["USE_YN"].ToString() + "\",");
					sb.Append("\"ip\" : \"" + reader["REMARK1"].ToString() + "\",");
					sb.Append("\"preip\" : \"" + reader["REMARK1"].ToString() + "\"");
				}
			}
			sb.Append("}");

			return sb.ToString();
		}

		// check: 절차 결과가 -1(존재) +1(마지막 번호)
		private int IsExistServer(string Conn, string SvrType, string SvrIP)
		{
			//Server 사용유무

			string strSQL	= @"
SELECT COUNT(*) CNT FROM SMC_DEVICE_INFO WHERE MAJOR_CD = '{0}' AND REMARK1 = '{1}' ;
SELECT MAX(ISNULL(MINOR_CD, '0')) SVRNUM FROM SMC_DEVICE_INFO WHERE MAJOR_CD = '{0}' ";

			// Two statements run in one batch. The first counts existing rows with this type and
			// IP. The second takes the highest MINOR_CD for the type, and since MINOR_CD is text,
			// MAX compares it as a string.
			strSQL		= string.Format(strSQL, SqlText(SvrType), SqlText(SvrIP));

			int cnt		= 0;
			int num		= 0;

			using (SqlDataReader reader = WfmDbHelper.WfmExecuteReader(Conn, strSQL)) {
				if (reader.Read()) {
					cnt	= int.Parse(reader["CNT"].ToString());
				}

				// Moves the reader to the second result set, the MAX query, before reading the
				// next number.
				reader.NextResult();
				if(reader.Read() ) {
					num	= WfmLib.sTi(reader["SVRNUM"].ToString(), 0);
				}
			}
			// A value of -1 means the IP already exists. Otherwise the result is the next free
			// number: if the highest code is "007", it returns 8.
			if( cnt <= 0 ) {
				return num + 1;
			} else {
				return -1;
			}
		}

		/// <summary>
		/// Adds a new IVR device under the current center. It refuses the request if the IP already
		/// exists for the type, and writes an audit log entry after the insert.
		/// </summary>
		private string InsertServerInfo()
		{
			string rHTML            = "SUCC";
			
			string strConn			= ConnectString;
			string strCenter		= CurCenter;

			string strType			= "IVR";
			string strName			= Request["name"]!=null ?Request["name"]:"";
			string strUse			= Request["use"]!=null ?Request["use"]:"";
			string strIP			= Request["ip"]!=null ?Request["ip"]:"";

			int    numInsIdx		= IsExistServer(strConn, strType, strIP);
			string strSql			;
			string rMsg				;

			if( numInsIdx < 0 ) {
				//중복된 데이터가 있습니다. <br> ({0})
				strSql				= m_sManager.GetStringRes("Msg_Exist_Param");
				// The duplicate message is returned instead of "SUCC", so Page_Load writes it out
				// rather than refreshing the list.
				return rHTML		= string.Format(strSql, "Server");
			}

			// Pads to three digits, so 8 becomes "008". This keeps the string MAX in IsExistServer
			// in step with numeric order.
			string strInsIdx		= numInsIdx.ToString("000");

			String strInsert		= @"INSERT INTO SMC_DEVICE_INFO (MAJOR_CD, MINOR_CD, CODE_DESC, USE_YN, REMARK1, CENTER_ID) "
									+ "VALUES (@major, @minor, @desc, @usechk, @ipaddr, @center) ";

			SqlParameter[] _params	= {
				new SqlParameter("@major", strType),
				new SqlParameter("@minor", strInsIdx),
				new SqlParameter("@desc", strName),
				new SqlParameter("@usechk", strUse),
				new SqlParameter("@ipaddr", strIP),
				new SqlParameter("@center", strCenter),
			};

			try {
				WfmDbHelper.WfmExecuteNonQuery(strConn, strInsert, _params);

				rMsg				= string.Format("{0} : Server Connections [{1}]", strType, strInsIdx);
				// CommLib.SendLog returns SQL text, which runs as a second statement on the same
				// connection. Log type 1 is used here and type 3 for updates.
				strInsert			= CommLib.SendLog(AdminID, 1, rMsg);
				WfmDbHelper.WfmExecuteNonQuery(strConn, strInsert);
			} catch( Exception e ) {
				// Any failure in the insert or the log is reported to the client as the exception
				// message.
				rHTML			= e.Message;
			}
			return rHTML;
		}

		/// <summary>
		/// Finds the device row by its previous IP ("preip") within the current center and replaces
		/// its name, use flag and IP. The related line and recorder rows are then brought in line.
		/// The statements run one after another, so a failure partway leaves the earlier ones
		/// applied.
		/// </summary>
		private string UpdateServerInfo()
		{
			string rHTML            = "SUCC";
			
			string strConn			= ConnectString;
			string strCenter		= CurCenter;

			string strType			= "IVR";
			string strPreIP			= Request["preip"]!=null ?Request["preip"]:"";
			string strName			= Request["name"]!=null ?Request["name"]:"";
			string strUse			= Request["use"]!=null ?Request["use"]:"";
			string strIP			= Request["ip"]!=null ?Request["ip"]:"";

			string strSql			= @"
UPDATE SMC_DEVICE_INFO SET CODE_DESC = '{0}', USE_YN = '{1}', REMARK1 = '{2}'
WHERE MAJOR_CD = '{3}' AND CENTER_ID = '{4}' AND REMARK1 = '{5}' ";

			string rMsg				;

			strSql					= string.Format(strSql, SqlText(strName), SqlText(strUse), SqlText(strIP), strType, strCenter, SqlText(strPreIP));
			try {
				WfmDbHelper.WfmExecuteNonQuery(strConn, strSql);

				//장비IP 변경시 IVR(System)의 호정보 테이블(Line_INFO) IP 변경
				if(!strIP.Equals(strPreIP)) {
					// Line rows are keyed by IP address, so they are rewritten only when the IP
					// actually changed.
					ChangeSystemLine(strConn, strCenter, strType, strPreIP, strIP);
				}

				// IVR 관리에서 입력한 메모리 레코딩용 IVR 이름이나 아이피도 변경해야 한다.
				UpdateRecorderServer(strConn, strPreIP, strIP, strName);

				rMsg				= string.Format("{0} : Server Connections [{1} -> {2}]", strType, strPreIP, strIP);

				strSql				= CommLib.SendLog(AdminID, 3, rMsg);
				WfmDbHelper.WfmExecuteNonQuery(strConn, strSql);

			} catch( Exception e ) {
				rHTML			= e.Message;
			}
			return rHTML;
		}

		/// <summary>
		/// Repoints EMERGENCYRECORD settings whose VALUE equals the old IP to the new IP, and
		/// stores the server name in REMARK. Errors come back as the message string instead of
		/// being thrown.
		/// </summary>
		private string UpdateRecorderServer(string ConnStr, string OcIp, string NcIp, string SvrName)
		{
			string rHTML            = "SUCC";
			string strConn			= ConnStr;

			string strSql			= "UPDATE SMC_INI SET VALUE = '{1}', REMARK = '{2}' WHERE KEYWORD = 'EMERGENCYRECORD' AND VALUE = '{0}' ";
			strSql					= string.Format(strSql, SqlText(OcIp), SqlText(NcIp), SqlText(SvrName));
			try {
				WfmDbHelper.WfmExecuteNonQuery(strConn, strSql);
			} catch( Exception e ) {
				rHTML			= e.Message;
			}
			return rHTML;
		}

		/// <summary>
		/// Unlike UpdateRecorderServer, this does not catch exceptions, so a failure here reaches
		/// the catch in UpdateServerInfo.
		/// </summary>
		private void ChangeSystemLine(string Conn, string Center, string SvrType, string OldSvrIp, string NewSvrIp)
		{
			string strSql			= @"
UPDATE SMC_LINE_INFO SET IP_ADDRESS = '{0}'
WHERE CENTER_ID = '{1}' AND USE_TYPE = '{2}' AND IP_ADDRESS = '{3}' ";

			strSql					= string.Format(strSql, SqlText(NewSvrIp), Center, SqlText(SvrType), SqlText(OldSvrIp));
			WfmDbHelper.WfmExecuteNonQuery(Conn, strSql);
		}

		// 가상 IVR Instance를 사용하지 않는 방식이므로 이렇게 딱 IP 아이피만 가지고 
		// IVR 그룹 연결을 할 수 있도록 도와준다. (;' 로 파편화된 IP 리스트 → 'A','B',...)
		private string BuildSQLParams(string Val)
		{
			//여기서는 '이 포함되지 않는다.
			string strRep	= Val;
			if(strRep.Length == 0) {
				return "''";
			}
			if(strRep.IndexOf(";") < 0) {
				return "'" + strRep + "'";
			} else {
				if(strRep.LastIndexOf(";") == (strRep.Length -1)) {
					strRep			= strRep.Substring(0, strRep.Length - 1);
				}
			}
			//아니면 기본 구분자가(;)에서 (','
			string[] arrSplit = strRep.Split(';');
			for(int i=0; i < arrSplit.Length; i++) {
				arrSplit[i]	= "'" + arrSplit[i] + "'";
			}
			return string.Join(",", arrSplit);
		}

		/// <summary>
		/// Deletes the current center's IVR device rows whose IP matches "ip", then clears any
		/// recorder setting that pointed at that IP.
		/// </summary>
		private string DeleteServerInfo()
		{
			string rHTML            = "SUCC";
			
			string strConn			= ConnectString;
			string strCenter		= CurCenter;

			string strType			= "IVR";
			string strIP			= Request["ip"]!=null ?Request["ip"]:"";

			string strSql			= @"
DELETE FROM SMC_DEVICE_INFO 
WHERE CENTER_ID = '{0}' AND MAJOR_CD = '{1}' AND REMARK1 IN ('{2}') ";

			strSql					= string.Format(strSql, strCenter, strType, SqlText(strIP));

			try {
				WfmDbHelper.WfmExecuteNonQuery(strConn, strSql);

				// 혹시 IVR을 사용하는 메모리 레코딩 서버가 있으면 그것까지 삭제해 준다.
				UpdateRecorderServer(strConn, strIP, "-", "");

			} catch( Exception e ) {
				rHTML			= e.Message;
			}
			return rHTML;
		}

		/// <summary>
		/// Reports whether any EMERGENCYRECORD setting still refers to the given IP. It returns
		/// "SUCC" when none do, and a refusal message otherwise.
		/// </summary>
		private string IsUsedCRSrv()
		{
			string rHTML		= "SUCC";

			string strConn		= ConnectString;
			string strIP		= Request["ip"]!=null ?Request["ip"]:"";

			string strSql       = "SELECT COUNT(*) CNT FROM SMC_INI WHERE KEYWORD = 'EMERGENCYRECORD' AND VALUE = '{0}' ";
			strSql				= string.Format(strSql, SqlText(strIP));

			int iCnt			= 0;
			using (SqlDataReader reader = WfmDbHelper.WfmExecuteReader(strConn, strSql)) {
				if (reader.Read()) {
					iCnt	= int.Parse(reader["CNT"].ToString());
				}
			}
			if(iCnt > 0) {
				rHTML		= "Can't delete this IVR Server because it is being used as a Call Recorder.";
			}
			return rHTML;
		}

		/// <summary>
		/// The header row gets fixed labels. Each data row gets a name link carrying its IP, a use
		/// or disuse class, and a dash-prefixed IP. All other row types go to WfmLib.GridNoRow.
		/// </summary>
		private void Grid_List_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			if(e.Item.ItemType == ListItemType.Header ) {
				e.Item.Cells[1].Text	= m_sManager.GetStringRes("Word_Use");
				e.Item.Cells[2].Text	= "Server Name";
				e.Item.Cells[3].Text	= "Server IP or DNS Name";

			} else if(e.Item.ItemType == ListItemType.Item || e.Item.ItemType == ListItemType.AlternatingItem ) {
				DataRowView dr		= (DataRowView)e.Item.DataItem;

				string strURL			= "<a href=\"?ip={0}\" onclick=\"return getInf(this);\">{1}</a>";
				// Both the IP in the query string and the display name are HTML-encoded before
				// going into the anchor markup.
				e.Item.Cells[2].Text	= string.Format(strURL, HttpUtility.HtmlEncode(dr["IPADDR"].ToString()), HttpUtility.HtmlEncode(dr["CODE_DESC"].ToString()));

				strURL				= dr["USE_YN"].ToString()=="Y" ? "use":"disuse";
				e.Item.Cells[1].Attributes.Add("class", strURL);

				// The original cell text is kept but wrapped in a span with the "hide" class, so
				// the use or disuse class on the cell carries the visible state.
				e.Item.Cells[1].Text	=  "<span class=\"hide\">" + e.Item.Cells[1].Text + "</span>";
				// The text is decoded first so that encoding it again does not double-escape
				// entities the grid already produced.
				e.Item.Cells[3].Text	= "- " + HttpUtility.HtmlEncode(HttpUtility.HtmlDecode(e.Item.Cells[3].Text));

			} else {
				WfmLib.GridNoRow(sender, e, m_sManager.GetStringRes("Msg_NoData"));
			}
		}
	}
}
