/*
 * Serves AJAX requests that list, query and control PC-less agents, meaning rows in SMC_AGENT_INFO
 * with PCLESS_AGENT_FLAG and USE_CHK set to 'Y'. Each request first loads the break-type names
 * from SMC_INI, because the status text for paused agents is looked up there. Listing binds
 * Agent_Grid and renders it to a string. Its ItemDataBound handler rewrites cells into localized
 * text, links and time-colored backgrounds. Control requests either store a per-agent wait time or
 * send a status command packet over a socket, and then answer with the agent's refreshed status as
 * JSON.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections;
using System.Drawing;
using System.Text;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// Summary description for axPclessAgentCtl.
	/// </summary>
	public class axPclessAgentCtl : ConBasePage
	{
		protected System.Web.UI.WebControls.DataGrid Agent_Grid;

		/// <summary>
		/// Localized string lookup, set at the start of Page_Load before any status text is
		/// produced.
		/// </summary>
		StringManager m_sManager;
		/// <summary>
		/// Maps break VALUE to REMARK from SMC_INI; it is rebuilt on every request by
		/// StoreBreakTypes.
		/// </summary>
		Hashtable m_htBreaks;

		/// <summary>
		/// "tp" = "s" renders the agent grid as HTML, and "q" returns the agent's status JSON. Any
		/// other "tp" is a control action, with "stp" as its subtype. Every JSON reply has the keys
		/// result, sts and wtime.
		/// </summary>
		private void Page_Load(object sender, System.EventArgs e)
		{
			string type, subtype, rs;

			type = (Request["tp"] != null) ? Request["tp"] : "";
			subtype = (Request["stp"] != null) ? Request["stp"] : "";
			rs = "";

			m_sManager = StrManager;
			// This must run before any status text is built, because chgAgtStatusColor reads
			// m_htBreaks for agents with status "P".
			StoreBreakTypes();


			if (type == "s")
			{
				ShowPOAgentList();

				// The grid is rendered into a StringWriter so only its table markup is written.
				// Otherwise a fixed "No data found" table is written.
				System.IO.StringWriter stringTW = new System.IO.StringWriter();
				System.Web.UI.HtmlTextWriter htmlTW = new System.Web.UI.HtmlTextWriter(stringTW);

				if (Agent_Grid.Items.Count == 0)
				{
					htmlTW.Write("<table class='boxtb' rules='all'><tr><td style='width:200px'>No data found</td></tr></table>");
				}
				else
				{
					Agent_Grid.RenderControl(htmlTW);
				}

				Response.Clear();
				Response.Write(stringTW.ToString());
				Response.End();
			}
			else if (type == "q")
			{
				rs = RetrievePOAgentInfo();
				rs = "{" + rs + "}";
			}
			else
			{
				// On failure, sts is empty and wtime is "0", so the client still receives every
				// key.
				rs = ChangeAgentInfo(type, subtype);
				if (rs.Equals("SUCC"))
				{
					rs = RetrievePOAgentInfo();
				}
				else
				{
					rs = "\"result\":\"" + JsonText(rs) + "\",\"sts\":\"\",\"wtime\":\"0\"";
				}
				rs = "{" + rs + "}";
			}

			Response.Clear();
			Response.Write(rs);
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
			this.Agent_Grid.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Agent_Grid_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		/// <summary>
		/// Loads agents for one area, primary group and secondary group. The RIGHT OUTER JOIN keeps
		/// agents that have no monitoring row, and ISNULL gives them AGENTSTATUS 'Z'. AID joins the
		/// agent id and phone number with ';', which is the form ChangeAgentInfo later splits.
		/// </summary>
		void ShowPOAgentList()
		{
			string dsId = (Request["ds"] != null) ? Request["ds"] : "";
			string pGid = (Request["gp"] != null) ? Request["gp"] : "";
			string sGid = (Request["sp"] != null) ? Request["sp"] : "";
			string center = CurCenter;
			string conn = ConnectString;

			string query = @"
SELECT B.AGENT_ID, B.AGENT_NAME, B.PCLESS_AGENT_TELNO TELNO, ISNULL(A.AGENTSTATUS, 'Z') AGENTSTATUS, 
 RTRIM(A.PAUSESTATUS) PAUSESTATUS, 
 case when (A.DNDSTATUS = 'O') then 'DND' 
 else
  case A.BLENDCHGSTATUS when '1' then 'Blending' 
   else
    case A.DEVICESTATUS when 'U' then 'Unavailable' when 'O' then 'Work' when 'W' then 'Available' else '-' end 
  end 
 end PORTSTATUS, 
  case when (a.callmode0 in ('81','83','85','87','88','89')) then 'outouter' 
       when (a.callmode0 in ('80','82','84','86')) then 'outinner' 
       when (a.callmode0 in ('61','62','64','67','95')) then 'inouter' 
       when (a.callmode0 in ('60','63','65','66')) then 'ininner' 
       when (a.callmode0 = '69') then 'consult' 
       when (a.callmode0 in ('70','71')) then 'password' 
       when (a.callmode0 = '91') then 'confer' end CALL_MODE, 
  A.CALLMODE0, A.CURCALLSTATUS0, ISNULL(A.PCLESS_AGENT_WRAPUP_TIME, '0') WUPTIME,
  CONVERT(VARCHAR(8), GETDATE()-A.STATECHGDT, 8) chgtime, 
  DATEDIFF(SS, A.STATECHGDT, GETDATE()) difftime,
  B.AGENT_ID+';'+B.PCLESS_AGENT_TELNO AID 
FROM SMC_AGENT_MONITORING A RIGHT OUTER JOIN SMC_AGENT_INFO B 
  ON A.CENTER_ID = B.CENTER_ID AND A.AGENT_ID = B.AGENT_ID
WHERE B.CENTER_ID = '{0}' AND B.AREA_CODE = '{1}' AND B.PRIMARY_GID = '{2}' AND B.SECOND_GID = '{3}'
 AND B.PCLESS_AGENT_FLAG = 'Y' AND B.USE_CHK = 'Y'
ORDER BY B.AGENT_NAME ASC ";
			query = string.Format(query, center, dsId.Replace("'", "''"), pGid.Replace("'", "''"), sGid.Replace("'", "''"));

			using ( DataSet ds = WfmDbHelper.WfmExecuteDataset(conn, query ) ) 
			{
				Agent_Grid.DataSource = ds.Tables[0];
				Agent_Grid.DataBind();
			}
		}

		/// <summary>
		/// Reads "id" as "agent;telno", but only the agent part is used in the query. It returns
		/// the inner JSON members without braces, and the caller adds them. When no row matches,
		/// sts is "" and wtime is "0".
		/// </summary>
		string RetrievePOAgentInfo()
		{
			string id = (Request["id"] != null) ? Request["id"] : "";
			string[] aid = id.Split(';');

			string center = CurCenter;
			string conn = ConnectString;
			string query;

			string status, wctime;
			status = "";
			wctime = "0";
			query = @"
SELECT ISNULL(A.AGENTSTATUS, 'Z') AGENTSTATUS, 
 RTRIM(A.PAUSESTATUS) PAUSESTATUS, 
 case when (A.DNDSTATUS = 'O') then 'DND' 
 else
  case A.BLENDCHGSTATUS when '1' then 'Blending' 
   else
    case A.DEVICESTATUS when 'U' then 'Unavailable' when 'O' then 'Work' when 'W' then 'Available' else '-' end 
  end 
 end PORTSTATUS, 
  case when (a.callmode0 in ('81','83','85','87','88','89')) then 'outouter' 
       when (a.callmode0 in ('80','82','84','86')) then 'outinner' 
       when (a.callmode0 in ('61','62','64','67','95')) then 'inouter' 
       when (a.callmode0 in ('60','63','65','66')) then 'ininner' 
       when (a.callmode0 = '69') then 'consult' 
       when (a.callmode0 in ('70','71')) then 'password' 
       when (a.callmode0 = '91') then 'confer' end CALL_MODE, 
  ISNULL(A.PCLESS_AGENT_WRAPUP_TIME, '0') WUPTIME
FROM SMC_AGENT_MONITORING A RIGHT OUTER JOIN SMC_AGENT_INFO B 
  ON A.CENTER_ID = B.CENTER_ID AND A.AGENT_ID = B.AGENT_ID
WHERE B.CENTER_ID = '{0}' AND B.AGENT_ID = '{1}' AND B.PCLESS_AGENT_FLAG = 'Y' AND B.USE_CHK = 'Y' ";

			query = string.Format(query, center, aid[0].Replace("'", "''") );

			using ( SqlDataReader reader = WfmDbHelper.WfmExecuteReader(conn, query) )
			{
				if ( reader.Read() )
				{
					status = chgAgtStatusColor( reader["AGENTSTATUS"].ToString(),
												reader["CALL_MODE"].ToString(),
												reader["PAUSESTATUS"].ToString() );

					wctime = reader["WUPTIME"].ToString();
				}
			}

			return "\"result\":\"SUCC\",\"sts\":\"" + JsonText(status) + "\",\"wtime\":\"" + JsonText(wctime) + "\"";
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
		/// The header gets eight fixed or localized titles. Cells 5 and 7 on data rows are
		/// rewritten from the text the grid already bound into them, so they depend on the grid's
		/// column layout.
		/// </summary>
		private void Agent_Grid_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			if ( e.Item.ItemType == System.Web.UI.WebControls.ListItemType.Header )
			{
				e.Item.Cells[0].Text = "Station";
				e.Item.Cells[1].Text = "ID";
				e.Item.Cells[2].Text = m_sManager.GetStringRes("Word_Name");
				e.Item.Cells[3].Text = "Port Status";
				e.Item.Cells[4].Text = "Agent Status";
				e.Item.Cells[5].Text = m_sManager.GetStringRes("Call_Status");
				e.Item.Cells[6].Text = m_sManager.GetStringRes("Word_ElapsedTime");
				e.Item.Cells[7].Text = m_sManager.GetStringRes("AgentFunc_WrapupTime");
			}
			else if ( e.Item.ItemType == System.Web.UI.WebControls.ListItemType.Item ||
				e.Item.ItemType == System.Web.UI.WebControls.ListItemType.AlternatingItem )
			{
				System.Data.DataRowView rv =
					(System.Data.DataRowView)e.Item.DataItem;

				string aid = rv["AID"].ToString();

				e.Item.Cells[3].Text = rv["PORTSTATUS"].ToString();

				string cellstr = chgAgtStatusColor( rv["AGENTSTATUS"].ToString(), 
						rv["CALL_MODE"].ToString(),
						rv["PAUSESTATUS"].ToString() );
				// The link passes the AID and the raw status code to the client function ppSts,
				// which picks the break type.
				e.Item.Cells[4].Text = string.Format(
					"<a href=\"?#dv_bktype\" id=\"slnk_{0}\" onclick=\"ppSts(this,'{0}','{1}'); return false;\">{2}</a>",
					aid, rv["AGENTSTATUS"].ToString(), cellstr );

				e.Item.Cells[5].Text = CallStatusDesc(e.Item.Cells[5].Text);

				cellstr = rv["difftime"].ToString();
				// Colors the elapsed-time cell by difftime, the seconds since STATECHGDT.
				e.Item.Cells[6].BackColor = chgAgtInTime(cellstr);

				cellstr = e.Item.Cells[7].Text;

				e.Item.Cells[7].Text = 
					string.Format("<a href=\"?#dv_wuptime\" id=\"wlnk_{0}\" onclick=\"ppWtm(this,'{0}'); return false;\">{1}</a>sec",
					aid, cellstr );
			}
		}

		/// <summary>
		/// Maps a one-letter call status to a resource key, using "-" for any other value. Every
		/// result, including "Ringing" and "HangUp", is looked up through GetStringRes.
		/// </summary>
		protected string CallStatusDesc(string status)
		{
		    string result = "-";
    
			switch (status)
			{
				case "I":       // INIT
					result = "Ringing";  // 전화벨 울림
					break;
				case "B":       // Busy
					result = "Status_Busy"; // 사용중
					break;
				case "L":       // Call Hold
				case "E":       // Exclusive Hold
					result = "Status_Hold"; // 대기중
					break;
				case "C":       // Conference
					result = "Call_Conference";
					break;
				case "F":       // CallForWard
					result = "Agent_Forward"; // 단말기착신
					break;
				case "X":       // ConsultationHold
					result = "CallType_Consult"; // 상담
					break;
				case "G":       // Outgoing
					result = "Call_Outgoing"; // 발신
					break;
				case "Z":
					result = "Agent_Logout"; // 로그아웃
					break;
				case "H":       // HangUp
					result = "HangUp"; // 종료
					break;
			}

			return m_sManager.GetStringRes(result);
		}
		
		protected string PauseStatusDesc(string status)
		{
			string retVal = "";
			string filter = string.Format("value='{0}'", status);
			System.Data.DataSet ds;

			ds = (System.Data.DataSet)ViewState["agtpause"];

			System.Data.DataRow[] foundDR;
			foundDR = ds.Tables[0].Select(filter);

			if (foundDR.Length > 0)
			{
				System.Data.DataRow objRow;
				objRow = (System.Data.DataRow)foundDR[0];

				retVal = objRow["remark"].ToString();
			}

			return retVal;
		}

		/// <summary>
		/// Returns localized status text, not a color. For "B", CallMode is grouped through the
		/// table; for example, "84" maps to index 6 and gives "Call_NACD_O". A null or unlisted
		/// CallMode gives "Status_Busy". For "P", the break name comes from m_htBreaks. An unknown
		/// break key leaves retVal as "", which is then passed to GetStringRes.
		/// </summary>
		private string chgAgtStatusColor(string Status, string CallMode,
			string BreakType)
		{
			Hashtable html_statustran = new Hashtable(30, 0.5f);
			
			html_statustran.Add("60", 0);
			html_statustran.Add("63", 1);
			html_statustran.Add("65", 2);
			html_statustran.Add("66", 3);
			
			html_statustran.Add("80", 4);
			html_statustran.Add("82", 5);
			html_statustran.Add("84", 6);
			html_statustran.Add("86", 7);
						
			html_statustran.Add("81", 8);
			html_statustran.Add("83", 9);
			html_statustran.Add("85", 10);
			html_statustran.Add("87", 11);
			html_statustran.Add("88", 12);
			html_statustran.Add("89", 13);
			
			string retVal = "";
		
			switch(Status)
			{
				case "Z":
					retVal = "Agent_Logout"; // 로그아웃
					break;
				case "B":		// Busy-상담원 통화중 - 입중내외선구분
					if (CallMode == null || html_statustran.ContainsKey(CallMode) == false)
					{
						retVal = "Status_Busy";
						break;
					}

					switch((int)html_statustran[CallMode])
					{
						case 0: case 1: case 2: case 3:		// 60, 63, 65, 66	// 입내선
							retVal = "Call_NACD_I";
							break;							

						case 4: case 5: case 6: case 7:		// 80, 82, 84, 86	// 출내선
							retVal = "Call_NACD_O";
							break;

						case 8: case 9: case 10: case 11: case 12: case 13:	// 81, 83, 85, 87, 88, 89	// 출외선
							retVal = "Call_Outgoing";
							break;
						default:
							retVal = "Status_Busy";
							break;
					}
					break;
				case "W":		// Available
					retVal = "Status_Avail"; // 상담원 비통화중
					break;
				case "S":		// Wrapup
					retVal = "Status_Wrapup"; // 사후처리
					break;
				case "P":		// Break 종류
					if ( !m_htBreaks.ContainsKey(BreakType) )
						break;

					retVal = (string)m_htBreaks[BreakType];
					break;
				default:
					retVal = "-"; // N/A
					break;
			}

			return m_sManager.GetStringRes(retVal);
		}

		/// <summary>
		/// Bands the seconds value from WfmLib.sTi as follows: under 60, under 120, under 180, and
		/// 180 or more. For example, 125 falls in the third band.
		/// </summary>
		private Color chgAgtInTime(string chgtime)
		{
			Color colTime = Color.FromArgb(211, 251, 254);				// 1분미만:시안
			int waitTime = WfmLib.sTi(chgtime, 0);

			if (waitTime < 60)
				colTime = Color.FromArgb(211, 251, 254);			// 1분미만:시안
			else if (waitTime < 120)
			    colTime = Color.FromArgb(252, 254, 169);			// 1분이상:노랑	
			else if (waitTime < 180)
			    colTime = Color.FromArgb(254, 194, 205);			// 2분이상:연빨강	
			else 
			    colTime = Color.FromArgb(253, 94, 147);				// 3분이상:보라
				
			return colTime;
		}

		#region Control Agent
		/// <summary>
		/// The "id" value must contain ';', because aid[1] is read and would otherwise throw. Both
		/// parts are padded to 8 characters; PadRight never truncates. For example, id "1001;2001"
		/// with stp "2" gives "2  1   1001    2001    ". For "I" and "O", Command is empty, so the
		/// data starts with "1   ".
		/// </summary>
		private string ChangeAgentInfo(string Type, string CmdType)
		{
			string result = "SUCC";

			string id = (Request["id"] != null) ? Request["id"] : "";
			string type = Type;
			string subtype = CmdType;
			string wtime = (Request["pm"] != null) ? Request["pm"] : "";
			
			string packClass = "", Command = "", Sid = "";
			string[] aid = id.Split(';');
			Sid = aid[0];		// agentId

			aid[0] = aid[0].PadRight(8, ' ');	// agentId
			aid[1] = aid[1].PadRight(8, ' ');	// telno
			
			if (type == "STS")			// Break Type
			{
				switch (subtype)
				{
					case "I":
						packClass = "PLI";
						break;
					case "O":
						packClass = "PLO";
						break;
					case "W":
						packClass = "PLB";
						Command = "O  ";
						break;
					default:
						packClass = "PLB";
						Command = subtype.PadRight(3, ' ');
						break;
				}
			}
			else
			{
				packClass = "PLW";		// waittime
				Command = wtime.PadRight(4, ' ');
			}

			string data;
			data = Command + "1   " + string.Join("", aid);

			// The wait time is stored in the database first, and the packet is sent only if that
			// update succeeded.
			if (packClass == "PLW")
			{
				result = UpdateAgtWTime(Sid, wtime);
			}

			if ( result.Equals("SUCC") )
				result = SendPclessAgtAct(packClass, data);

			return result;
		}

		/// <summary>
		/// Builds an S_PACKET with fixed header values and sends it to ServerIP on the port from
		/// the "SVR_IN_PORT" app setting. It returns "SUCC" without checking the send. Exceptions
		/// are not caught here.
		/// </summary>
		private string SendPclessAgtAct(string PackClass, string Data)
		{
			string result = "SUCC";
			S_PACKET pk = new S_PACKET(PackClass, "0", " ", "S", "00000", "00000");
			pk.Data = Data;

			string port = System.Configuration.ConfigurationSettings.AppSettings["SVR_IN_PORT"];
			SockLib.SendAndClose( ServerIP, pk, port );

			return result;
		}

		/// <summary>
		/// 개인별 대기시간 업데이트
		/// </summary>
		/// <param name="AgtId">Agent ID</param>
		/// <param name="Val">PCLESS_AGENT_WRAPUP_TIME</param>
		/// <returns>SUCC(성공) 또는 오류메세지</returns>
		private string UpdateAgtWTime(string AgtId, string Val)
		{
			string result = "SUCC";

			string center = CurCenter;
			string conn = ConnectString;
			string query = @"
			UPDATE SMC_AGENT_INFO
			SET PCLESS_AGENT_WRAPUP_TIME = @wtime
			WHERE CENTER_ID = @center AND
				  AGENT_ID = @agent
			";

			SqlParameter[] TheParams = new SqlParameter[]
				{
					new SqlParameter("@wtime", Val),
					new SqlParameter("@center", center),
					new SqlParameter("@agent", AgtId)
				};

			// The values are bound as parameters. A database exception becomes the returned
			// message instead of propagating.
			try
			{
				WfmDbHelper.WfmExecuteNonQuery(conn, query, TheParams);
			}
			catch (Exception e)
			{
				result = e.Message;
			}

			return result;
		}
		#endregion

		#region BreakTypes
		/// <summary>
		/// Hashtable.Add throws on a duplicate VALUE, so each BREAKINFO value must be unique for
		/// the page to load.
		/// </summary>
		private void StoreBreakTypes()
		{
			string conn = ConnectString;
			string query = @"
			SELECT VALUE, REMARK 
			FROM SMC_INI
			WHERE SECTION = 'BREAKINFO'
			ORDER BY VALUE ASC
			";

			m_htBreaks = new Hashtable();

			using ( SqlDataReader reader = WfmDbHelper.WfmExecuteReader(conn, query) )
			{
				while ( reader.Read() )
				{
					m_htBreaks.Add( reader["VALUE"].ToString(), reader["REMARK"].ToString() );
				}
			}
		}

		#endregion
	}
}
