/*
 * Serves the message-sending screen in two modes. By default it returns an HTML grid of agents for
 * one center, area and group pair, ordered by priority. With tp "q" it sends a text packet over a
 * socket to each listed agent and returns a result per agent as JSON. Each grid row carries
 * "agent:tel:ip" in its id attribute, and SendMsgToAgent expects its ';'-separated "lst" entries
 * in that colon form. The send itself does not use the tel and ip inside an entry; it looks up
 * each agent's address again in SMC_AGENT_MONITORING.
 */
namespace WFM70.Conductor
{
	using System;
	using System.Data;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using System.Text;
	using WFM70.Lib;
	/// <summary>
	/// ＳＭＳ送信用リストの取得、メッセージ送信を行うClass
	/// </summary>
	public class axMsg_Send : ConBasePage
	{
		protected System.Web.UI.WebControls.DataGrid Grid_List;
		private StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			string sType = (Request["tp"] != null)? Request["tp"] : "";
			string xmlData = "";
			m_sManager = StrManager;
			
			if(sType=="q") xmlData = SendMsgToAgent();
			else
			{
				ShowAgentList();
				System.IO.StringWriter sw = new System.IO.StringWriter();
				System.Web.UI.HtmlTextWriter hw = new System.Web.UI.HtmlTextWriter(sw);
				if(Grid_List.Items.Count==0){
					hw.Write("<div class=\"noList\">"+m_sManager.GetStringRes("Msg_NoData")+"</div>");
				}
				else{
					Grid_List.RenderControl(hw);
				}
				// Response.End ends the request here, so the write after the else block is reached
				// only for the "q" send.
				Response.Clear();
				Response.Write(sw.ToString());
				Response.End();
			}
			Response.Clear();
			Response.Write(xmlData);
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
			this.Grid_List.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Grid_List_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion
		
		//--- private methods ------------------------------------------		
		/// <summary>
		/// 送信対象のエージェントリストを取得する
		/// </summary>
		private void ShowAgentList()
		{
			string areaCode = (Request["ds"] != null)? Request["ds"] : "";
			string priIga = (Request["gp"] != null)? Request["gp"] : "";
			string secIga = (Request["sp"] != null)? Request["sp"] : "";
			string connStr = ConnectString;
			string center_id = CurCenter;
			// The query joins agents whose own primary and secondary group match (priority '1')
			// with matching multi-group rows. It excludes skills 999 and 888 and agents whose
			// PCLESS_AGENT_FLAG is 'Y'. UNION removes only identical rows, so an agent found in
			// both parts with different priorities is listed twice.
			string sqlStr ="\r\n"+
				"SELECT Y.AGENT_ID, X.AGENT_NAME, X.PRIORITY, Y.AGENT_TEL_NO, Y.AGENT_IP,  '' RESULT\r\n"+
				"FROM\r\n"+
				"(\r\n"+
				"SELECT A.CENTER_ID, A.AGENT_ID, A.AGENT_NAME, '1' PRIORITY\r\n"+
				"FROM SMC_AGENT_INFO A\r\n"+
				"WHERE A.CENTER_ID = '{0}' AND A.AREA_CODE = '{1}' AND A.PRIMARY_GID = '{2}' AND A.SECOND_GID = '{3}' \r\n"+
				" AND A.AGENT_SKILL NOT IN ('999','888')\r\n"+
				"UNION\r\n"+
				"SELECT CENTER_ID, AGENT_ID, AGENT_NAME, \r\n"+
				" CASE ISNULL(ROUTE_PRIORITY, '10') WHEN '0' THEN 10 ELSE ROUTE_PRIORITY END PRIORITY\r\n"+
				"FROM SMC_AGENT_MULTI_GROUP WHERE CENTER_ID = '{0}' \r\n"+
				"  AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}'\r\n"+
				") X, SMC_AGENT_MONITORING Y\r\n"+
				"WHERE X.CENTER_ID = Y.CENTER_ID AND X.AGENT_ID = Y.AGENT_ID AND ISNULL(Y.PCLESS_AGENT_FLAG,'N') <> 'Y'\r\n"+
				"ORDER BY X.PRIORITY, Y.AGENT_ID ";
			string format = sqlStr;
			// The placeholders are {0} center, {1} area code, {2} primary group and {3} secondary
			// group.
			sqlStr = string.Format(format, center_id, areaCode.Replace("'", "''"), priIga.Replace("'", "''"), secIga.Replace("'", "''"));

			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(connStr, sqlStr)){
				Grid_List.DataSource = ds.Tables[0].DefaultView;
				Grid_List.DataBind();
			}
		}
		
		private void Grid_List_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			if(e.Item.ItemType == ListItemType.Header)
			{
				// Title
				e.Item.Cells[1].Text = m_sManager.GetStringRes("Agent_ID");
				e.Item.Cells[2].Text = m_sManager.GetStringRes("Agent_Name");
				e.Item.Cells[3].Text = "Priority";
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Word_Result");
			}
			if(e.Item.ItemType==ListItemType.Item || e.Item.ItemType==ListItemType.AlternatingItem)
			{
				DataRowView drv = (DataRowView)e.Item.DataItem;
				string prty = e.Item.Cells[3].Text;
				// This undoes the SQL mapping for display: a priority of 10 is shown as 0.
				if(prty.Equals("10")) prty = "0";
				e.Item.Cells[3].Text = prty;
				// for tel_no & agent_ip
				string valStr = string.Format("{0}:{1}:{2}", 
					drv["AGENT_ID"].ToString(), drv["AGENT_TEL_NO"].ToString(), drv["AGENT_IP"].ToString());
				// The row id holds the agent ID, tel number and IP joined by ':'. The client sends
				// values in this form back as "lst".
				e.Item.Attributes.Add("id", valStr);
			}
		}		
		
		private string SendMsgToAgent()
		{
			string sList = (Request["lst"] != null)? Request["lst"] : "";
			string sKind = (Request["wbt"] != null)? Request["wbt"] : "1";
			string sMsg = (Request["msg"] != null)? Request["msg"] : "";
			string connStr = ConnectString;
			string center_id = CurCenter;
			
			// Each ';'-separated entry is handled on its own. Entries with fewer than three ':'
			// parts are skipped and get no result.
			string[] sAgents = sList.Split(';');
			// The AGENT_PORT setting is the port used when wbt is not "1".
			int iPort = Convert.ToInt32(System.Configuration.ConfigurationSettings.AppSettings["AGENT_PORT"]);
			// One packet holding the message is built once and sent to every agent.
			S_PACKET sptk = new S_PACKET("MSG", "1", "00000", "S", "00000", "");
			sptk.Data = sMsg;
			StringBuilder sbRes = new StringBuilder();
			sbRes.Append("{ \"agent\":[");
			string sRes = "success";
			foreach(string sv in sAgents){
				string[] sAgent = sv.Split(':');
				if(sAgent.Length >= 3){
					string sTelNo, sAgentIp;
					// An agent with no monitoring row, or with an empty IP, is reported as "fail"
					// without a send.
					if(!GetAgentAddress(connStr, center_id, sAgent[0], out sTelNo, out sAgentIp)){
						sRes = "fail";
					}
					else{
						if(sKind.Equals("1")){
							// With wbt "1", the port is the tel number plus 40000; tel "1234"
							// gives port 41234. A tel number that is not numeric or exceeds the
							// Int16 range throws.
							iPort = Convert.ToInt16(sTelNo) + 40000;
						}
						if(SockLib.SendAndClose(sAgentIp, sptk, iPort.ToString())){
							sRes = "success";
						}
						else{
							sRes = "fail";
						}
					}
					// result xml
					sbRes.Append("{"+string.Format("\"id\":\"{0}\",\"result\":\"{1}\"", sv, sRes)+"},");
				}
			}
			// A final empty entry closes the array, so the comma after each agent entry is always
			// followed by another object.
			sbRes.Append("{\"id\":\"\",\"result\":\"\"}] }");
			return sbRes.ToString();
		}

		private bool GetAgentAddress(string connStr, string centerId, string agentId, out string telNo, out string agentIp)
		{
			telNo = "";
			agentIp = "";
			string sqlStr = "SELECT AGENT_TEL_NO, AGENT_IP FROM SMC_AGENT_MONITORING WHERE CENTER_ID = '"+
				centerId.Replace("'", "''")+"' AND AGENT_ID = '"+agentId.Replace("'", "''")+"' ";
			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(connStr, sqlStr)){
				// Only the first row is used. The result is true only when a non-empty IP was
				// found.
				if(ds.Tables.Count == 0 || ds.Tables[0].Rows.Count == 0) return false;
				DataRow row = ds.Tables[0].Rows[0];
				telNo = row["AGENT_TEL_NO"].ToString();
				agentIp = row["AGENT_IP"].ToString();
			}
			return agentIp.Length > 0;
		}
	}
}
