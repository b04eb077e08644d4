/*
 * Handles the supervisor-account requests of the Conductor pages against SMC_AGENT_INFO, with the
 * "stp" parameter selecting skill 999 for "c" and skill 888 for any other value. Page_Load reads
 * "tp" and, for i, u, d or p, first runs insert, update, delete or password reset, each of which
 * returns "SUCC" or an error text. Only after "SUCC" does it answer u and q with one record as
 * JSON, or s, i and d with the rendered list grid. m_sSupervisorType and m_sManager are set at the
 * start of Page_Load, before any helper or the grid's ItemDataBound handler reads them. Every
 * successful write also inserts a log row built by CommLib.SendLog.
 */
namespace WFM70.Conductor
{
	using System;
	using System.Data;
	using System.Data.SqlClient;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using System.Text;
	using WFM70.Lib;

	public class axManager_Info : ConBasePage
	{
		protected System.Web.UI.WebControls.DataGrid Grid_List;
		private StringManager m_sManager;
		private string m_sSupervisorType;

		private void Page_Load(object sender, System.EventArgs e)
		{
			string sType = (Request["tp"] != null)? Request["tp"] : "";
			// Every helper maps "c" to skill 999 and any other value, including an empty one, to
			// skill 888.
			m_sSupervisorType = (Request["stp"] != null)? Request["stp"] : "c";
			// "SUCC" is the success marker. An unknown or empty tp, and a successful "p", send
			// this marker back as the whole response.
			string xmlData = "SUCC";
			m_sManager = StrManager;
			
			if(sType=="i") xmlData = InsertSupervisorInfo();
			else if(sType=="u") xmlData = UpdateSupervisorInfo();
			else if(sType=="d") xmlData = DeleteSupervisorInfo();
			else if(sType=="p") xmlData = ResetUserPassword();
			
			// A failed write sends back its error or duplicate message unchanged, instead of a
			// record or list.
			if(xmlData.Equals("SUCC"))
			{
				// After an update, the row is read back so the client receives the stored values
				// rather than the ones it sent.
				if(sType=="u" || sType=="q") xmlData = RetriveSupervisorInfo();
				else if(sType=="s" || sType=="i" || sType=="d")
				{
					ShowSupervisorList();
					// The grid is rendered into a string writer so that its HTML becomes the
					// response body rather than part of a page.
					System.IO.StringWriter sw = new System.IO.StringWriter();
					System.Web.UI.HtmlTextWriter hw = new System.Web.UI.HtmlTextWriter(sw);
					if(Grid_List.Items.Count==0){
						hw.Write("<div class=\"noList\">"+m_sManager.GetStringRes("Msg_NoData")+"</div>");
					}
					else{
						Grid_List.RenderControl(hw);
					}
					xmlData = sw.ToString();
				}
			}
			// Clear drops any page output before the data is written, and End stops the rest of
			// the page from running.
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
		private string RetriveSupervisorInfo()
		{
			string sId = (Request["id"] != null)? Request["id"] : "";
			string center_id = CurCenter;
			string connStr = ConnectString;
			// The lookup is limited to the current supervisor type, so an ID that exists only
			// under the other skill returns nothing.
			string skill = (m_sSupervisorType=="c")? "999" : "888";
			
			string sqlStr ="\r\n"+
				"SELECT A.AGENT_ID, A.AGENT_NAME, A.AGENT_LEVEL, A.USE_CHK, A.REMARK, A.PASSWORD, \r\n"+
				"  A.AGENT_LEVEL1, A.AGENT_LEVEL2\r\n"+
				"FROM SMC_AGENT_INFO A\r\n"+
				"WHERE A.AGENT_SKILL = '"+skill+"' AND A.AGENT_ID = '"+sId.Replace("'", "''")+"' ";
			// The JSON object is built by hand. If no row matches, the result is just "{}".
			StringBuilder sb = new StringBuilder();
			sb.Append("{");
			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(connStr, sqlStr))
			{
				string a_lvl = "";
				if(dr.Read())
				{
					a_lvl = dr["AGENT_LEVEL"].ToString();
					// Every value goes through JavaScriptStringEncode, so quotes and backslashes
					// in the data cannot break the JSON strings.
					sb.Append("\"use\" : \""+HttpUtility.JavaScriptStringEncode(dr["USE_CHK"].ToString())+"\",");
					sb.Append("\"id\" : \""+HttpUtility.JavaScriptStringEncode(dr["AGENT_ID"].ToString())+"\",");
					sb.Append("\"stp\" : \""+HttpUtility.JavaScriptStringEncode(m_sSupervisorType)+"\",");
					sb.Append("\"name\" : \""+HttpUtility.JavaScriptStringEncode(dr["AGENT_NAME"].ToString())+"\",");
					sb.Append("\"lvl\" : \""+HttpUtility.JavaScriptStringEncode(a_lvl)+"\",");
					// lname joins the localised level label and the level. For level "3" it
					// becomes the Supervisor_Level text followed by " 3".
					sb.Append("\"lname\" : \""+HttpUtility.JavaScriptStringEncode(m_sManager.GetStringRes("Supervisor_Level")+" "+a_lvl)+"\",");
					// AGENT_LEVEL1 and AGENT_LEVEL2 go out as "adel" and "cdel", the same request
					// names that the insert and update read back.
					sb.Append("\"adel\" : \""+HttpUtility.JavaScriptStringEncode(dr["AGENT_LEVEL1"].ToString())+"\",");
					sb.Append("\"cdel\" : \""+HttpUtility.JavaScriptStringEncode(dr["AGENT_LEVEL2"].ToString())+"\",");
					sb.Append("\"desc\" : \""+HttpUtility.JavaScriptStringEncode(dr["REMARK"].ToString())+"\"");
				}
			}
			sb.Append("}");
			return sb.ToString();			
		}
		private void ShowSupervisorList()
		{
			// The list follows the same "c"/other split as the SQL helpers.
			if(m_sSupervisorType=="c") ShowCMList();
			else ShowWCList();
		}
		private void ShowCMList()
		{
			string connStr = ConnectString;
			// The query returns an empty LEVEL_NAME column, which the 888 query returns as well.
			string sqlStr ="\r\n"+
				"SELECT A.AGENT_ID, A.AGENT_NAME, A.AGENT_LEVEL, A.USE_CHK, A.REMARK, '' LEVEL_NAME\r\n"+
				"FROM SMC_AGENT_INFO A\r\nWHERE AGENT_SKILL = '999' ORDER BY AGENT_ID, AGENT_NAME ";
			// DataBind creates the grid items and fires Grid_List_ItemDataBound for each row
			// before the DataSet is disposed, so the later render does not need the data.
			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(connStr, sqlStr)){
				Grid_List.DataSource = ds.Tables[0].DefaultView;
				Grid_List.DataBind();
			}
		}
		private void ShowWCList()
		{
			string center_id = CurCenter;
			string connStr = ConnectString;
			string sqlStr ="\r\n"+
				"SELECT AGENT_ID, AGENT_NAME, AGENT_LEVEL, '' LEVEL_NAME, USE_CHK, REMARK FROM SMC_AGENT_INFO\r\n"+
				"WHERE AGENT_SKILL = '888' ORDER BY AGENT_ID, AGENT_NAME ";
			
			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(connStr, sqlStr)){
				Grid_List.DataSource = ds.Tables[0].DefaultView;
				Grid_List.DataBind();
				// Column 5, the "Level" column, is hidden for this list after binding, so the
				// level text set in ItemDataBound is not shown.
				Grid_List.Columns[5].Visible = false;
			}
		}
		
		private void Grid_List_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			// Only header cells 1 to 5 are replaced with localised titles. Cell 0 keeps its
			// markup.
			if(e.Item.ItemType == ListItemType.Header)
			{
				e.Item.Cells[1].Text = m_sManager.GetStringRes("Word_Use");
				e.Item.Cells[2].Text = "ID";
				e.Item.Cells[3].Text = m_sManager.GetStringRes("Word_Name");
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Msg_Remark");
				e.Item.Cells[5].Text = "Level";
			}
			if(e.Item.ItemType==ListItemType.Item || e.Item.ItemType==ListItemType.AlternatingItem)
			{
				DataRowView drv = (DataRowView)e.Item.DataItem;
				string id = drv["AGENT_ID"].ToString();
				string format = "<a href=\"?id={0}&amp;stp={1}\" onclick=\"return getInf(this);\">{0}</a>";
				// The ID cell becomes a link carrying id and stp, both HTML-encoded. For ID A01 of
				// type "c" it reads "?id=A01&amp;stp=c" with the text A01.
				e.Item.Cells[2].Text = string.Format(format, HttpUtility.HtmlEncode(id), HttpUtility.HtmlEncode(m_sSupervisorType));
				// USE_CHK "Y" gives the class "use". Any other value, including empty, gives
				// "disuse".
				string use = drv["USE_CHK"].ToString()=="Y"? "use" : "disuse";
				e.Item.Cells[1].Attributes.Add("class", use);
				// The bound use value stays in the cell but is wrapped in a span with the class
				// "hide".
				e.Item.Cells[1].Text = "<span class=\"hide\">"+e.Item.Cells[1].Text+"</span>";
				e.Item.Cells[3].Text = "- "+e.Item.Cells[3].Text;
				e.Item.Cells[4].Text = "- "+e.Item.Cells[4].Text;
				// The level cell is rebuilt from AGENT_LEVEL with the localised label rather than
				// from its bound text.
				e.Item.Cells[5].Text = "- " + m_sManager.GetStringRes("Supervisor_Level") + " " + 
					drv["AGENT_LEVEL"].ToString();
			}
		}
		
		private string DeleteSupervisorInfo()
		{
			string xmlData = "SUCC";
			string sId = (Request["id"] != null)? Request["id"] : "";
			string connStr = ConnectString;
			string skill = (m_sSupervisorType=="c")? "999" : "888";
			try{
				// A row is deleted only when both the skill and the ID match. The ID is passed as
				// a parameter.
				string sqlStr = "DELETE SMC_AGENT_INFO WHERE AGENT_SKILL = '"+skill+"' AND AGENT_ID = @id ";
				SqlParameter[] parms = {
					new SqlParameter("@id", sId)
				};
				WfmDbHelper.WfmExecuteNonQuery(connStr, sqlStr, parms);
				// Log 저장
				string type = (m_sSupervisorType=="c")? "Monitor" : "Wallboard";
				string logMsg = string.Format("Supervisor - Type/Agent ID: {0}/{1}", type, sId);
				// SendLog returns SQL text, which the second call runs. The delete uses action
				// code 2.
				sqlStr = CommLib.SendLog(AdminID, 2, logMsg);
				WfmDbHelper.WfmExecuteNonQuery(connStr, sqlStr);
			}
			catch(Exception ex){
				// An exception in either statement returns its message. If only the log insert
				// fails, the delete has already been run.
				xmlData = ex.Message;
			}
			return xmlData;
		}
		
		private string ResetUserPassword()
		{
			string xmlData = "SUCC";
			string userType = m_sSupervisorType;
			string userId = (Request["id"] != null)? Request["id"] : "";
			string connStr = ConnectString;
			string skill = (userType=="c")? "999" : "888";
			
			MyBase64Code b64 = new MyBase64Code();
			// The password is set back to the same fixed default that InsertSupervisorInfo uses
			// when no password is sent, encoded by MyBase64Code.
			string pswQuery = b64.Base64Encode("4321");
			string sqlStr = 
				"\r\nUPDATE SMC_AGENT_INFO SET PASSWORD = '{0}' "+
				"\r\nWHERE AGENT_SKILL = '{1}' AND AGENT_ID = @id ";
			// The encoded password and the skill are written into the SQL text, while the ID stays
			// a parameter.
			sqlStr = string.Format(sqlStr, pswQuery, skill);
			SqlParameter[] parms = {
				new SqlParameter("@id", userId)
			};
			
			try
			{
				WfmDbHelper.WfmExecuteNonQuery(connStr, sqlStr, parms);
				// Log 저장
				string logMsg = string.Format("Reset Supervisor password - Type/Agents: {0}/{1}", userType, userId);
				// The log entry records the raw stp value and uses action code 3, the same code
				// the update uses.
				sqlStr = CommLib.SendLog(AdminID, 3, logMsg);
				WfmDbHelper.WfmExecuteNonQuery(connStr, sqlStr);
			}
			catch(Exception ex){
				xmlData = ex.Message;
			}
			return xmlData;
		}

		private bool CheckExistUser(string Conn, string Type, string AgtId)
		{
			// Counts the rows with this skill and ID. An ID taken by the other supervisor type
			// does not count as existing.
			string sSql = "SELECT COUNT(AGENT_ID) CNT FROM SMC_AGENT_INFO WHERE AGENT_SKILL = '"+Type.Replace("'", "''")+"' AND AGENT_ID = '"+AgtId.Replace("'", "''")+"' ";
			// SQL Server's COUNT returns an int, so the scalar unboxes directly.
			int iCnt = (int)WfmDbHelper.WfmExecuteScalar(Conn, sSql);
			return (iCnt > 0);
		}

		private string InsertSupervisorInfo()
		{
			string xmlData = "SUCC";
			string skill = (m_sSupervisorType=="c")? "999" : "888";
			string sId = (Request["id"] != null)? Request["id"] : "";
			string sName = (Request["name"] != null)? Request["name"] : "";
			string sUse = (Request["use"] != null)? Request["use"] : "";
			// Insert defaults apply when a field is missing: level "*", adel empty, cdel "N" and
			// desc "n".
			string sLvl = (Request["lvl"] != null)? Request["lvl"] : "*";
			string sAdel = (Request["adel"] != null)? Request["adel"] : "";
			string sCdel = (Request["cdel"] != null)? Request["cdel"] : "N";
			string sDesc = (Request["desc"] != null)? Request["desc"] : "n";
			string sPsw = (Request["psw"] != null)? Request["psw"] : "";
			// An empty or missing password falls back to the fixed default.
			if(sPsw.Length==0) sPsw = "4321";
			string connStr = ConnectString;
			string center_id = CurCenter;
			// For the 888 type, the level is forced to "*" and the center to "**", whatever was
			// sent. The 999 type uses the current center.
			if(skill=="888"){
				sLvl = "*";
				center_id = "**";
			}
			// A duplicate returns the localised "exists" message filled with "Supervisor". Because
			// that is not "SUCC", Page_Load sends it instead of the list.
			if(CheckExistUser(connStr, skill, sId))
			{
				string sMsg = m_sManager.GetStringRes("Msg_Exist_Param");
				return xmlData = string.Format(sMsg, "Supervisor");
			}
			MyBase64Code b64 = new MyBase64Code();
			// The password is stored in encoded form, the same form that the reset and update
			// write.
			sPsw = b64.Base64Encode(sPsw);
			// Query
			string sqlStr = 
				"INSERT INTO SMC_AGENT_INFO " +
				" (CENTER_ID, AGENT_ID, AGENT_NAME, AGENT_LEVEL, AGENT_SKILL, USE_CHK, REMARK, PASSWORD, AGENT_LEVEL1, AGENT_LEVEL2) VALUES "+
				"(@center, @id,@name, @admlevel, @skill, @use, @remark, @password, @agtdel, @cbdel) ";
			// parameter
			SqlParameter[] parms = {
				new SqlParameter("@center", center_id),
				new SqlParameter("@id", sId),
				new SqlParameter("@name", sName),
				new SqlParameter("@admlevel", sLvl),
				new SqlParameter("@skill", skill),
				new SqlParameter("@use", sUse),
				new SqlParameter("@remark", sDesc),
				new SqlParameter("@password", sPsw),
				new SqlParameter("@agtdel", sAdel),
				new SqlParameter("@cbdel", sCdel)
			};
			
            try{
				WfmDbHelper.WfmExecuteNonQuery(connStr, sqlStr, parms);
				// Log 저장
				string logMsg = string.Format("Supervisor - Type/Name/ID: {0}/{1}/{2}", m_sSupervisorType, sName, sId);
				// The insert uses action code 1.
				sqlStr = CommLib.SendLog(AdminID, 1, logMsg);
				WfmDbHelper.WfmExecuteNonQuery(connStr, sqlStr);
            }
            catch(Exception ex){
				xmlData = ex.Message;
            }
			return xmlData;
		}
		
		private string UpdateSupervisorInfo()
		{
			string xmlData = "SUCC";
			string skill = (m_sSupervisorType=="c")? "999" : "888";
			string sId = (Request["id"] != null)? Request["id"] : "";
			string sName = (Request["name"] != null)? Request["name"] : "";
			string sUse = (Request["use"] != null)? Request["use"] : "";
			string sLvl = (Request["lvl"] != null)? Request["lvl"] : "*";
			// Update defaults differ from the insert: adel falls back to "N" and desc to an empty
			// string.
			string sAdel = (Request["adel"] != null)? Request["adel"] : "N";
			string sCdel = (Request["cdel"] != null)? Request["cdel"] : "N";
			string sDesc = (Request["desc"] != null)? Request["desc"] : "";
			string sPsw = (Request["psw"] != null)? Request["psw"] : "";
			string connStr = ConnectString;
			string pswUpdate = "";
			// The PASSWORD column is changed only when a non-empty psw is sent. Otherwise the
			// stored password is kept.
			if(sPsw.Length > 0){
				MyBase64Code b64 = new MyBase64Code();
				pswUpdate = ", PASSWORD = '"+b64.Base64Encode(sPsw)+"' ";
			}
			// Query
			string sqlStr = "UPDATE SMC_AGENT_INFO SET "+
				"AGENT_NAME = @name, AGENT_LEVEL = @admlevel, USE_CHK = @use, REMARK = @remark"+pswUpdate+
				", AGENT_LEVEL1 = @agtdel, AGENT_LEVEL2 = @cbdel "+
				" WHERE AGENT_SKILL = @skill AND AGENT_ID = @id ";
			// parameter
			SqlParameter[] parms = {
				new SqlParameter("@id", sId),
				new SqlParameter("@name", sName),
				new SqlParameter("@admlevel", sLvl),
				new SqlParameter("@skill", skill),
				new SqlParameter("@use", sUse),
				new SqlParameter("@remark", sDesc),
				new SqlParameter("@agtdel", sAdel),
				new SqlParameter("@cbdel", sCdel)
			};
            try{
	            WfmDbHelper.WfmExecuteNonQuery(connStr, sqlStr, parms);
				// Log 저장
				string logMsg = string.Format("Supervisor - Type/Name/ID: {0}/{1}/{2}", m_sSupervisorType, sName, sId);
				sqlStr = CommLib.SendLog(AdminID, 3, logMsg);
				WfmDbHelper.WfmExecuteNonQuery(connStr, sqlStr);
            }
            catch(Exception ex){
				xmlData = ex.Message;
            }
			return xmlData;
		}
	}
}
