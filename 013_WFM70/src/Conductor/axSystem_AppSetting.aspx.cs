using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;

using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// Summary description for axSystem_AppSetting.
	/// </summary>
	public class axSystem_AppSetting : ConBasePage
	{
		/// <summary>
		/// The reply is always "SUCC" or an exception message from SaveAppSetting.
		/// </summary>
		private void Page_Load(object sender, System.EventArgs e)
		{
			// Put user code to initialize the page here
			string strRet = "SUCC";
			
			// 2. CHECK. 
			strRet = SaveAppSetting();

			Response.Clear();
			Response.Write(strRet);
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
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		// SQL 문자열 리터럴용 따옴표 처리
		private static string SqlSafe(string Value)
		{
			return (Value == null) ? Value : Value.Replace("'", "''");
		}

		/// <summary>
		/// A missing "cmd" counts as "0", which stores the server addresses. Any other value except
		/// "2" stores the batch times. With "2" the database step is skipped and only the packet is
		/// sent, and the packet goes out only when the database step returned "SUCC".
		/// </summary>
		private string SaveAppSetting()
		{
			string rtnVal = "SUCC";
			// 0. GET NEW VALUES POSTED
			string sCmdType = (Request["cmd"] != null) ? (string)Request["cmd"] : "0";
			
			if(sCmdType != "2" )// dangerous alerts skip db update
			{
				// The update has no WHERE clause, so SMC_SYSTEM_ENV is treated as a single row. An
				// insert happens only when the table is empty.
				if(IsExistSetting())
					rtnVal = UpdateSysAppSetting(sCmdType);
				else
					rtnVal = InsertSysAppSetting(sCmdType);
			}
			//===============================
			// UPDATE BACK TO DIRECT.DLL
			//===============================
			if(rtnVal == "SUCC")
				rtnVal = SendPacket(sCmdType);

			return rtnVal;
		}

		// IF THIS SETTING HAD BEEN SETUPED BEFORE, THEN UPDATE IT.
		private string UpdateSysAppSetting(string CmdType)
		{
			string sRetVal = "SUCC";

			string Conn = ConnectString;
			string Center = CurCenter;
			string sSQL = "";
			string sAdminLogTitle = ""; // ADMIN LOG TITLE

			// 1. 시스템 연결정보 수정
			if(CmdType == "0") 
			{
				string sLink = (Request["lnk"] != null) ? (string)Request["lnk"] : "127.0.0.1";
				string sACD = (Request["acd"] != null) ? (string)Request["acd"] : "127.0.0.1";
				string sSQLSvr = (Request["sql"] != null) ? (string)Request["sql"] : "127.0.0.1";
				
				sSQL = "UPDATE SMC_SYSTEM_ENV SET LINK_SERVER = '{0}', ACD_SERVER = '{1}', SQL_SERVER = '{2}' ";
				sSQL = string.Format(sSQL, SqlSafe(sLink), SqlSafe(sACD), SqlSafe(sSQLSvr));
				sAdminLogTitle = string.Format("Application Setting - Link Server:{0} / ACD Server:{1} / SQL Server:{2}", sLink, sACD, sSQLSvr);
			}
				// 2. 배치 수행시간 수정
			else 
			{
				string rtm = (Request["rtm"] != null) ? (string)Request["rtm"] : "0030";
				string wtm = (Request["wtm"] != null) ? (string)Request["wtm"] : "0800";
				string ctm = (Request["ctm"] != null) ? (string)Request["ctm"] : "0010";
				string sRawLen = (Request["rlen"] != null) ? (string)Request["rlen"] : "90";
				// 무조건 UPDATE쿼리로 변경
				sSQL = @"
UPDATE SMC_SYSTEM_ENV SET SUM_BATCH_TIME = '{0}', WBD_RESET_TIME = '{1}', RAW_DATA_LEN = '{2}', RAW_DATA_CLEAR_TIME = '{3}' ";
				// Note the mapping: ctm goes to SUM_BATCH_TIME, wtm to WBD_RESET_TIME, rlen to
				// RAW_DATA_LEN and rtm to RAW_DATA_CLEAR_TIME.
				sSQL = string.Format(sSQL, SqlSafe(ctm), SqlSafe(wtm), SqlSafe(sRawLen), SqlSafe(rtm));

				sAdminLogTitle = string.Format(
@"Raw Call Log Archiving - Raw Call Log:{0},{1} / Call Summary:{2} / Daily Wallboard Reset:{3}",
					sRawLen, rtm, ctm, wtm);
			}

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(Conn, sSQL);
				sSQL = CommLib.SendLog(AdminID, 3, sAdminLogTitle);
				WfmDbHelper.WfmExecuteNonQuery(Conn, sSQL);
			}
			catch(Exception exp)
			{
				sRetVal = exp.Message;
			}
			return sRetVal;
		}

		// IF THIS SETTING WAS FIRST TIME, INSERT NEW RECORD THEN
		private string InsertSysAppSetting(string CmdType)
		{
			string sRetVal = "SUCC";

			string Conn = ConnectString;
			string Center = CurCenter;
			string sSQL = "";
			string sAdminLogTitle = "";

			// 1. 시스템 연결정보 입력
			if(CmdType == "0")  
			{
				string sLink = (Request["lnk"] != null) ? (string)Request["lnk"] : "127.0.0.1";
				string sACD = (Request["acd"] != null) ? (string)Request["acd"] : "127.0.0.1";
				string sSQLSvr = (Request["sql"] != null) ? (string)Request["sql"] : "127.0.0.1";

				// The first insert fills only one group of columns. The other group stays at its
				// column defaults until a later save.
				sSQL = "INSERT INTO SMC_SYSTEM_ENV (LINK_SERVER, ACD_SERVER, SQL_SERVER) VALUES ('{0}','{1}','{2}') ";
				sSQL = string.Format(sSQL, SqlSafe(sLink), SqlSafe(sACD), SqlSafe(sSQLSvr));
				sAdminLogTitle = string.Format("Application Setting - Link Server:{0} / ACD Server:{1} / SQL Server:{2}", sLink, sACD, sSQLSvr);
			}
			// 2. 배치 수행시간 입력
			else  
			{				
				string rtm = (Request["rtm"] != null) ? (string)Request["rtm"] : "0030";
				string wtm = (Request["wtm"] != null) ? (string)Request["wtm"] : "0800";
				string ctm = (Request["ctm"] != null) ? (string)Request["ctm"] : "0010";
				string sRawLen = (Request["rlen"] != null) ? (string)Request["rlen"] : "90";

				sSQL = @"
INSERT INTO SMC_SYSTEM_ENV (SUM_BATCH_TIME, WBD_RESET_TIME, RAW_DATA_LEN, RAW_DATA_CLEAR_TIME)
VALUES ('{0}','{1}','{2}','{3}') ";
				sSQL = string.Format(sSQL, SqlSafe(ctm), SqlSafe(wtm), SqlSafe(sRawLen), SqlSafe(rtm));

				sAdminLogTitle = string.Format(
@"Raw Call Log Archiving - Raw Call Log:{0},{1} / Call Summary:{2} / Daily Wallboard Reset:{3}",
					sRawLen, rtm, ctm, wtm);
			}

			try
			{
				WfmDbHelper.WfmExecuteNonQuery(Conn, sSQL);
				sSQL = CommLib.SendLog(AdminID, 1, sAdminLogTitle);
				WfmDbHelper.WfmExecuteNonQuery(Conn, sSQL);
			}
			catch(Exception exp)
			{
				sRetVal = exp.Message;
			}
			return sRetVal;
		}

		// CHECK IF EXIST.
		private bool IsExistSetting()
		{
			string Conn = ConnectString;
			string Center = CurCenter;
			
			string sSQL = "SELECT COUNT(*) CNT FROM SMC_SYSTEM_ENV ";
			
			int nCount = (int)WfmDbHelper.WfmExecuteScalar(Conn, sSQL);

			return ((nCount > 0));
		}

		// SEND UDP PACKET
		private string SendPacket(string CmdType)
		{			
			// Sends fixed-width text: cmd, three 32-character addresses, a 4-character rlen, three
			// 4-digit times and an 8-character bact. With a one-character cmd that is 1+96+4+12+8
			// = 121 characters. Padding never truncates, so an over-long value shifts every field
			// after it.
			string DirectSvr = ServerIP;
			string sRet = "SUCC";

			string sLink = (Request["lnk"] != null) ? (string)Request["lnk"] : "";
			string sACD = (Request["acd"] != null) ? (string)Request["acd"] : "";
			string sSQLSvr = (Request["sql"] != null) ? (string)Request["sql"] : "";
			string sRawMasrk = (Request["rtm"] != null) ? (string)Request["rtm"] : "";
			string sWBReset  = (Request["wtm"] != null) ? (string)Request["wtm"] : "";
			string sCallBatch  = (Request["ctm"] != null) ? (string)Request["ctm"] : "";
			string sRawLen  = (Request["rlen"] != null) ? (string)Request["rlen"] : "";
			string sDangerZone  = (Request["bact"] != null) ? (string)Request["bact"] : "";

			S_PACKET sData = new S_PACKET("APS", "0", " ", "S", "00000", " ");
			// For example, rtm "30" becomes "0030", rlen "90" becomes "90  " and bact "1" becomes
			// "10000000".
			sData.Data = CmdType
				+ sLink.PadRight(32, ' ')	        												// [IP] LINK 서버 ip
				+ sACD.PadRight(32, ' ')		        											// [IP] ACD 서버 ip
				+ sSQLSvr.PadRight(32, ' ')		     											// [IP] SQL 서버 ip
				+ sRawLen.PadRight(4, ' ')	  													// [CHAR] 원천 콜 로그 SAVE LENGTH
				+ sRawMasrk.PadLeft(4, '0')      	// [TIME] 원천 콜 로그 클리어 타임		
				+ sCallBatch.PadLeft(4, '0')    	// [TIME] CALL SUMMARY 배치 타임
				+ sWBReset.PadLeft(4, '0')     	// [TIME] WALLBOARD RESET 타임
				+ sDangerZone.PadRight(8, '0')
				;
				
			string sPortNo = System.Configuration.ConfigurationSettings.AppSettings["DIRECT_SVR_PORT"];
			SockLib.SendAndClose(DirectSvr, sData, sPortNo);

			// sRet is never changed, so the reply is "SUCC" whenever SendAndClose returns.
			return sRet;
		}
	}
}
