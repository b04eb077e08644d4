/*
 * Returns a monitoring snapshot by talking to a socket server through one ClientSoClass instance
 * kept in Global._moniClient and shared by all requests. Under a static lock, Page_Load creates
 * and starts that client on first use and sets a fixed-width request built from the admin ID and
 * the "svl" value. It then calls RequestData and turns the reply into JSON in ParseRecvData.
 * Holding the lock across send and receive keeps concurrent requests from mixing their data on the
 * shared client. If starting fails, the client is set back to null so a later request tries again.
 */
namespace WFM70.Conductor
{
	using System;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using System.Text;
	using WFM70.Lib;

	public class axMonitoring : ConBasePage
	{
		private static readonly object _moniLock = new object();

		private void Page_Load(object sender, System.EventArgs e)
		{
			// svl defaults to "5" and is padded to three characters, just as the admin ID is
			// padded to eight.
			string sSvl = (Request["svl"] != null)? Request["svl"] : "5";
			bool bStart = true;
			lock(_moniLock){
			if(Global._moniClient == null) bStart = StartWallboardThread();
			Response.Clear();
			if(bStart){
				string sReq = AdminID.PadRight(8, ' ') + sSvl.PadRight(3, ' ') + "5810385 90 93 "+
					"11956 49 78"+ /* Server Status */
					" 43 45"+ /* Split 1 Status */
					" 42 44"+ /* Split 2 Status */
					" 58 "+ /* Last row mark */
					"";
				// The order matters: DataToSend is set first, RequestData runs next, and
				// ParseRecvData then reads the reply with GetRecvData.
				Global._moniClient.DataToSend = sReq;
				Global._moniClient.RequestData();
				Response.Write(ParseRecvData());
			}
			else{
				Response.Write("Server Error");
			}
			}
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
		/// Designer のサポートに必要なメソッドです。
		/// コード エディタでこのメソッドの内容を変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private bool StartWallboardThread()
		{
			bool bStart = true;
			
			int iServerPort = 30001;
			string sServerIP = ServerIP;
			
			try
			{
				// The null check is repeated here because the caller's check and this one both run
				// inside _moniLock.
				if(Global._moniClient == null)
					Global._moniClient = new ClientSoClass(sServerIP, iServerPort, "SUP", "SUP11");
				Global._moniClient.Start();
			}
			catch(Exception)
			{
				// Resetting to null on any start error makes the next request build a new client.
				Global._moniClient = null;
				bStart = false;
			}
			return bStart;
		}
		
		private string ParseRecvData()
		{
			string sRecv = Global._moniClient.GetRecvData();
			// A reply shorter than 105 characters gets a plain error text instead of JSON.
			if(sRecv.Length<105) return "ERROR: Server paceket error";
			string sDummy = sRecv.Remove(0, 74);
			/* Parse server status info.................................................................*/
			int jump = 1;
			StringBuilder sb = new StringBuilder();
			// After the first 74 characters are dropped, the server block starts at offset 1. It
			// holds a 6-character time, four 5-character values, and a 4-character split count at
			// offsets 27 to 30.
			string val = sDummy.Substring(jump, 6);
			val = ConvertToTimeFmt(val);
			sb.Append("\"Server\":{");
			sb.Append("\"WaitTime\":\""+val+"\",");
			sb.Append("\"AnsRate\":\""+sDummy.Substring(jump+6, 5).Trim()+"\",");
			sb.Append("\"WaitCalls\":\""+sDummy.Substring(jump+11, 5).Trim()+"\",");
			sb.Append("\"LoginCnt\":\""+sDummy.Substring(jump+16, 5).Trim()+"\",");
			sb.Append("\"SvcLvl\":\""+sDummy.Substring(jump+21, 5).Trim()+"\"}");
			int iColCnt = WfmLib.sTi(sDummy.Substring(jump+26, 4), 0);
			
			// split status 부분 데이타 절취
			sDummy = sDummy.Remove(0, jump+30);
			/* Parse split status info................................................................*/
			jump = 0;
			string gid = "";
			StringBuilder sbSplit = new StringBuilder();
			sbSplit.Append("\"Splits\":[");
			for(int i=0; i<iColCnt; i++){
				jump = i*52;
				gid = sDummy.Substring(jump+5, 5);
				sbSplit.Append("{\"GID\":\""+gid+"\",");
				val = sDummy.Substring(jump+11, 6);
				val = ConvertToTimeFmt(val);
				sbSplit.Append("\"Val\":[\""+
					val+"\",\""+
					sDummy.Substring(jump+17, 5).Trim()+"\",\""+
					sDummy.Substring(jump+22, 5).Trim()+"\",\""+
					sDummy.Substring(jump+27, 5).Trim()+"\",\""+
					sDummy.Substring(jump+32, 5).Trim()+"\",\""+
					sDummy.Substring(jump+37, 5).Trim()+"\",\""+
					sDummy.Substring(jump+42, 5).Trim()+"\",\""+
					sDummy.Substring(jump+47, 5).Trim()+
					"\"]}");
				if(i < iColCnt-1) sbSplit.Append(",");
			}
			// With no splits, one placeholder entry with an empty GID and eight "0" values keeps
			// the array non-empty.
			if(iColCnt==0){
				val = "{\"GID\":\"\",\"Val\":[\"0\",\"0\",\"0\",\"0\",\"0\",\"0\",\"0\",\"0\"]}";
				sbSplit.Append(val);
			}
			sbSplit.Append("]}");
			return "{\"Data\":{"+sb.ToString()+","+sbSplit.ToString()+"}";
		}

		private string ConvertToTimeFmt(string RawTime)
		{
			string timeFmt = "00:00:00";
			string val = RawTime;
			int secs = 0;
			if(val.Trim().Length > 0){
				// Blank input gives "00:00:00". Otherwise the text is rounded to whole seconds:
				// "3725" gives 1 hour, 125%60 = 5 seconds and 125/60 = 2 minutes, so "01:02:05".
				secs = System.Convert.ToInt32(Math.Round(System.Convert.ToDecimal(val)));
				timeFmt = string.Format("{0:00}:{1:00}:{2:00}", secs/3600, (secs%3600)/60, (secs%3600)%60);
			}
			return timeFmt;
		}
	}
}
