using System;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Web;
using Xunit;

// The web site's pages for completion codes, callbacks, traces and the administrator log, blending,
// PC-less agent control, messages and monitoring (013_WFM70 Conductor), driven over HTTP on loopback as
// their scripts do, logged in through Default.aspx as a supervisor of this test, against the site and the
// database and CTI server stand-ins that .ci/services.d starts. Each case works in its own area Q5
// (group P1500, split S1510) with agents t15*; the licence row and every row a case writes are removed
// afterwards. What reaches the CTI server is read from the stand-in's log.
public class WebPagesOperationsTests : IDisposable
{
	const string SupId = "t15sup";
	const string SupPassword = "t15pw";
	const string Split = "ds=Q5&gp=P1500&sp=S1510";

	readonly SiteDatabase db = new SiteDatabase();
	readonly SiteSession site;
	readonly string today = DateTime.Today.ToString("yyyyMMdd");

	public WebPagesOperationsTests()
	{
		// xunit calls no Dispose when the constructor throws: what was changed so far is put back here.
		try
		{
			// The pages read the first licence row: this case's is the only one while it runs, with room for the
			// sessions earlier logins of the run left in the site's user pool.
			db.OnlyLicence(915, "0");

			// Every row of the test's area, agents and codes, now and afterwards.
			foreach (string sql in new[] {
				"DELETE FROM SMC_AGENT_INFO WHERE AGENT_ID LIKE 't15%'", "DELETE FROM SMC_ADMIN_LOG WHERE AGENT_ID LIKE 't15%'",
				"DELETE FROM SMC_AGENT_MONITORING WHERE AGENT_ID LIKE 't15%'", "DELETE FROM SMC_AGENT_ACTUAL_MONI WHERE AGENT_ID LIKE 't15%'",
				"DELETE FROM SMC_AREA_CODE_INFO WHERE AREA_CODE = 'Q5'", "DELETE FROM SMC_AGENT_GROUP_INFO WHERE AREA_CODE = 'Q5'",
				"DELETE FROM SMC_GROUP_RESULT_CODE_INFO WHERE RESULT_CODE1 = 'Q5'", "DELETE FROM SMC_GROUP_RESULT_CODE WHERE AREA_CODE = 'Q5'",
				"DELETE FROM SMC_CALL_RESULT_DETAIL WHERE AGENT_ID LIKE 't15%'", "DELETE FROM SMC_CALL_BACK WHERE AREA_CODE = 'Q5'",
				"DELETE FROM SMC_VMS_CALL_LOG WHERE AREA_CODE = 'Q5'", "DELETE FROM SMC_CALL_MASTER WHERE AREA_CODE = 'Q5'" })
			{
				db.Exec(sql);
				db.Later(sql);
			}
			db.AddSupervisor(SupId, SupPassword, 1, "Q5", "Test Supervisor");
			db.Exec("INSERT INTO SMC_AREA_CODE_INFO (CENTER_ID, AREA_CODE, AREA_NAME) VALUES ('00', 'Q5', 'Test Area')");
			db.Exec("INSERT INTO SMC_AGENT_GROUP_INFO (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, GROUP_NAME, USE_CHK, IO_TYPE) " +
				"VALUES ('00', 'Q5', 'P1500', '*****', 'Test Group', 'Y', 'I'), ('00', 'Q5', 'P1500', 'S1510', 'Test Split', 'Y', 'I')");
			site = SiteSession.LoggedIn(SupId, SupPassword);
		}
		catch
		{
			Dispose();
			throw;
		}
	}

	public void Dispose()
	{
		db.Dispose();
	}

	// An image the browser loads: a PNG of the given size.
	void AssertPng(string path, int width, int height)
	{
		byte[] png = site.Fetch(path, null);
		Assert.Equal("image/png", site.ContentType);
		Assert.Equal("PNG", Encoding.ASCII.GetString(png, 1, 3));
		// the IHDR chunk: width and height, big-endian, at bytes 16 and 20
		Assert.Equal(width, (png[16] << 24) | (png[17] << 16) | (png[18] << 8) | png[19]);
		Assert.Equal(height, (png[20] << 24) | (png[21] << 16) | (png[22] << 8) | png[23]);
	}

	static string E(string s) { return HttpUtility.UrlEncode(s); }

	// An agent of the test split, in the monitoring table at this machine's address.
	void AddAgent(string id, string name, string tel)
	{
		db.Exec("INSERT INTO SMC_AGENT_INFO (CENTER_ID, AGENT_ID, AGENT_NAME, AREA_CODE, PRIMARY_GID, SECOND_GID, AGENT_SKILL, USE_CHK, BLEND_USE) " +
			"VALUES ('00', @p0, @p1, 'Q5', 'P1500', 'S1510', '001', 'Y', 'Y')", id, name);
		db.Exec("INSERT INTO SMC_AGENT_MONITORING (CENTER_ID, AGENT_ID, AGENT_NAME, AREA_CODE, CURPRIMARY_GID, CURSECOND_GID, AGENT_TEL_NO, AGENT_IP, " +
			"AGENTSTATUS, BLENDCHGSTATUS, STATECHGDT) VALUES ('00', @p0, @p1, 'Q5', 'P1500', 'S1510', @p2, '127.0.0.1', 'W', '0', GETDATE())", id, name, tel);
	}

	// The agents' message port: AGENT_PORT (the CTI stand-in) while SMC_ENV.WBT is not 1; WBT 1 means each
	// agent's own port (40000 + phone). The first SMC_ENV row gets its value back afterwards.
	void AgentsOnAgentPort()
	{
		object wbt = db.Scalar("SELECT WBT FROM SMC_ENV");
		db.Later("UPDATE SMC_ENV SET WBT = @p0", wbt);
		db.Exec("UPDATE SMC_ENV SET WBT = '0'");
	}

	[Fact]
	public void CompletionCodes_AddUpdateAssignAndHistory()
	{
		Assert.Contains("<li class=\"leaf\"><a id=\"Q5\" href=\"?uc=Q5\">Test Results</a><div class=\"NodeData\"></div></li>",
			site.Ax("Conductor/axGroupRltCode_Input.ashx", "tp=i&ctp=u&id=Q5&name=Test+Results"));
		Assert.Contains("<a id=\"01:Y\" href=\"?uc=Q5&lc=01\" onclick=\"return getInf(this);\">Sold</a>",
			site.Ax("Conductor/axGroupRltCode_Input.ashx", "tp=i&ctp=l&uc=Q5&id=01&name=Sold&use=Y"));
		Assert.Equal("Completion Code already exists.", site.Ax("Conductor/axGroupRltCode_Input.ashx", "tp=i&ctp=l&uc=Q5&id=01&name=Again&use=Y"));
		Assert.Equal("{\"id\" : \"01\",\"name\" : \"Sold out\",\"use\" : \"N\"}",
			site.Ax("Conductor/axGroupRltCode_Input.ashx", "tp=u&ctp=l&uc=Q5&lc=01&id=01&name=Sold+out&use=N"));
		// The page lists the major codes itself; the update is in the administrator log.
		Assert.Contains("<a id=\"UN_Q5\" href=\"?ctp=l&uc=Q5\">Test Results</a>", site.Send("Conductor/GroupRltCode_Input.aspx", null));
		Assert.Equal(1L, Convert.ToInt64(db.Scalar("SELECT COUNT(*) FROM SMC_ADMIN_LOG WHERE AGENT_ID = @p0 AND REMARK = 'Code - Q5/01 [Description:Use] -> Sold out:N'", SupId)));

		// Assigned to the split, the code is checked for it and can't be deleted.
		db.Exec("UPDATE SMC_GROUP_RESULT_CODE_INFO SET USE_CHK = 'Y' WHERE RESULT_CODE1 = 'Q5'");
		Assert.Contains("<input id=\"Q5;01\" type=\"checkbox\" />Sold out", site.Send("Conductor/GroupRlt_Code_Assign.aspx", null));
		Assert.Equal("SUCC", site.Ax("Conductor/axGroupRlt_Code_Assign.ashx", Split + "&codes=" + E("Q5;01")));
		Assert.Equal("{ \"codes\":[\"Q5;01\",\"\"] }", site.Ax("Conductor/axGroupRlt_Code_Assign.ashx", "tp=s&" + Split));
		Assert.Equal("Cannot delete this code because it's being used by Split", site.Ax("Conductor/axGroupRltCode_Input.ashx", "tp=d&ctp=l&uc=Q5&lc=01"));
		Assert.Equal("Cannot delete this code because it's being used by Split", site.Ax("Conductor/axGroupRltCode_Input.ashx", "tp=d&ctp=u&uc=Q5"));

		// History by code and by agent.
		db.Exec("INSERT INTO SMC_AGENT_INFO (CENTER_ID, AGENT_ID, AGENT_NAME, AREA_CODE, AGENT_SKILL, USE_CHK) VALUES ('00', 't15cc', 'Code Agent', 'Q5', '001', 'Y')");
		db.Exec("INSERT INTO SMC_CALL_RESULT_DETAIL (CENTER_ID, AGENT_ID, AGENT_TEL_NO, CUST_ID, CUST_TEL_NO, START_DT, END_DT, RESULT_CODE1, RESULT_CODE2, RESULT_DESC) " +
			"VALUES ('00', 't15cc', '2001', 'C77', '0101234567', @p0, @p1, 'Q5', '01', 'called back')", DateTime.Today.AddHours(9), DateTime.Today.AddHours(9).AddSeconds(185));
		Assert.Contains("<a href=\"?tp=c&c1=Q5&c2=01\">Sold out</a>", site.Send("Conductor/CallResultDetail.aspx", null));
		Assert.Contains("<td>t15cc</td><td>Code Agent</td><td>C77</td><td>0101234567</td><td>" + DateTime.Today.ToString("dd/MM/yyyy") + "  09:00:00</td><td>00:03:05</td><td>called back</td>",
			site.Ax("Conductor/axCompCodeHistory.aspx", "tp=c&c1=Q5&c2=01&sdt=" + today + "&edt=" + today));
		Assert.Contains("<a href=\"?tp=a&amp;aid=t15cc\">Code Agent</a>", site.Send("Conductor/CodeDetail_ByAgt.aspx", null));
		Assert.Contains("<td>00:03:05</td><td>Sold out</td><td>called back</td>",
			site.Ax("Conductor/axCompCodeHistory.aspx", "tp=a&aid=t15cc&sdt=" + today + "&edt=" + today));
		Assert.Equal("<div class=\"noList\">No data found.</div>", site.Ax("Conductor/axCompCodeHistory.aspx", "tp=a&aid=t15cc&sdt=20000101&edt=20000102"));

		// Unassigned, the major code goes with its minor codes.
		Assert.Equal("SUCC", site.Ax("Conductor/axGroupRlt_Code_Assign.ashx", Split + "&codes=" + E("Q5;99")));
		Assert.DoesNotContain("id=\"Q5\"", site.Ax("Conductor/axGroupRltCode_Input.ashx", "tp=d&ctp=u&uc=Q5"));
		Assert.Equal(0L, Convert.ToInt64(db.Scalar("SELECT COUNT(*) FROM SMC_GROUP_RESULT_CODE_INFO WHERE RESULT_CODE1 = 'Q5'")));
	}

	[Fact]
	public void Callbacks_ListExcelAssignToAgentAndDelete()
	{
		AgentsOnAgentPort();
		AddAgent("t15cb", "Callback Agent", "2015");
		db.Exec("INSERT INTO SMC_CALL_BACK (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, CALL_LOGID, CALL_TYPE, CALL_STATE, CALL_DT, START_DT, CUST_TELNO, CUST_ID2) " +
			"VALUES ('00', 'Q5', 'P1500', 'S1510', 't15cb1', '4', '0', @p0, @p0, '0109998888', 'NONE'), ('00', 'Q5', 'P1500', 'S1510', 't15ab1', '9', '0', @p0, @p1, '0107776666', '1588'), " +
			"('00', 'Q5', 'P1500', 'S1520', 't15cb2', '4', '0', @p0, @p0, '0109998887', 'NONE')",
			DateTime.Today.AddHours(10), DateTime.Today.AddHours(10).AddSeconds(-40));
		string list = "&" + Split + "&sdt=" + today + "&edt=" + today + "&sts=%25";

		Assert.Contains("value=\"t15cb1\" onclick=\"onCheckBoxClick(this);\" /></td><td>" + DateTime.Today.ToString("dd/MM/yyyy") + "  10:00:00</td><td>0109998888</td><td>&nbsp;</td>",
			site.Ax("Conductor/axCallBack.aspx", "ctp=cbc" + list));
		Assert.Contains("<td>0107776666</td><td>1588</td>", site.Ax("Conductor/axCallBack.aspx", "ctp=abd" + list + "&thv=30"));
		Assert.Equal("<div class=\"noList\">No data found.</div>", site.Ax("Conductor/axCallBack.aspx", "ctp=abd" + list + "&thv=60"));
		Assert.Contains("<td>0109998888</td>", site.Send("Conductor/axCallBack.aspx?toxl=xl&ctp=cbc" + list, null));
		Assert.Equal("attachment;filename=Callback_List.xls", site.Disposition);
		Assert.StartsWith("application/vnd.ms-excel", site.ContentType);

		// The page's agents of the split, assigned the callback: the agent is told (MSG on its port), the server (CUC).
		string page = site.Send("Conductor/CallBack.aspx", null);
		string wbt = Regex.Match(page, "id=\"hd_wbt\" type=\"hidden\" value=\"([^\"]*)\"").Groups[1].Value;
		Assert.Equal("Y;0", wbt);
		Assert.Contains("<tr id=\"t15cb:2015:127.0.0.1\">", site.Ax("Conductor/axMsg_Send.aspx", Split));
		long from = SiteSession.CtiLogLength();
		Assert.Contains("<td>0109998888</td><td>Callback Agent</td>", site.Ax("Conductor/axCallBack.aspx", "tp=q&ctp=cbc" + list +
			"&id=" + E("[\"t15cb1\"]") + "&agt=" + E("[\"t15cb:2015:127.0.0.1\"]") + "&wbt=" + E(wbt)));
		string log = SiteSession.CtiLogSince(from, " CUC ");
		Assert.Matches("7001 127.0.0.1 MSG .* data=\\[ACC\\d\\d:\\d\\d\\]", log);
		Assert.Contains("18828 127.0.0.1 CUC seq=0 tel= flag=S err=00000 rsv=00001 data=[********]", log);
		Assert.Equal("t15cb", db.Scalar("SELECT AGENT_ID FROM SMC_CALL_BACK WHERE CALL_LOGID = 't15cb1'"));

		// CallBack_Del: the split's callbacks of the day go; the abandoned call and another split's callback stay.
		page = site.Send("Conductor/CallBack_Del.aspx?dt=CB&gid=" + E("Q5;P1500;S1510"), null);
		Assert.Contains("<input name=\"hd_selgroup\" id=\"hd_selgroup\" type=\"hidden\" value=\"Q5;P1500;S1510\" />", page);
		string day = DateTime.Today.ToString("dd/MM/yyyy");
		string group = Regex.Match(page, "name=\"tb_selgroup\" id=\"tb_selgroup\"|value=\"([^\"]*)\" readonly=\"ReadOnly\" name=\"tb_selgroup\"").Groups[1].Value;
		page = site.Send("Conductor/CallBack_Del.aspx", SiteSession.Hidden(page) + "tb_selgroup=" + E(group) + "&td_sdate=" + E(day) +
			"&td_edate=" + E(day) + "&rbl_result=%25&Btn_Ok=Delete");
		Assert.Contains("<span id=\"lb_delresult\">Delete Count : [ 1 ]</span>", page);
		Assert.Equal(2L, Convert.ToInt64(db.Scalar("SELECT COUNT(*) FROM SMC_CALL_BACK WHERE CALL_LOGID IN ('t15ab1', 't15cb2')")));
	}

	[Fact]
	public void CallTraceAgentTraceAndAdminLog()
	{
		AddAgent("t15tr", "Trace Agent", "2016");
		DateTime ivr = DateTime.Today.AddHours(11);
		db.Exec("INSERT INTO SMC_VMS_CALL_LOG (CENTER_ID, CALL_UNI_ID, SVC_DT, ANI_INFO, CUST_ID1, AREA_CODE, PRIMARY_GID, SECOND_GID, CALL_TYPE, AGT_CTIME, USE_STIME) " +
			"VALUES ('00', 't15call1', @p0, '0105551234', 'NONE', 'Q5', 'P1500', 'S1510', '3', @p1, @p2)", ivr, ivr.AddSeconds(60), ivr.AddSeconds(90));
		db.Exec("INSERT INTO SMC_CALL_MASTER (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, AGENT_ID, CALL_UNI_ID, CALL_MODE, ANI_INFO, CONNECT_DT, DISCONNECT_DT) " +
			"VALUES ('00', 'Q5', 'P1500', 'S1510', 't15tr', 't15call1', '61', '0105551234', @p0, @p1)", ivr.AddSeconds(60), ivr.AddSeconds(240));

		string d = DateTime.Today.ToString("dd/MM/yyyy");
		Assert.Contains("<a href=\"?tp=p&id=t15call1\" onclick=\"goP(this);return false;\">" + d + "  11:00:00</a></td><td>0105551234</td><td>" + d +
			"  11:01:00</td><td>11:01:30</td><td>Connected</td><td title=\"Test Area / Test Group / Test Split\">Test Split</td>",
			site.Ax("Conductor/axCall_Trace.aspx", "tp=i&id=0105551&sdt=" + today + "&edt=" + today));
		// Over several days the latest call comes first, though its date reads lower as text.
		db.Exec("INSERT INTO SMC_VMS_CALL_LOG (CENTER_ID, CALL_UNI_ID, SVC_DT, ANI_INFO, CUST_ID1, AREA_CODE, PRIMARY_GID, SECOND_GID, CALL_TYPE) " +
			"VALUES ('00', 't15call2', @p0, '0105552000', 'NONE', 'Q5', 'P1500', 'S1510', '3'), ('00', 't15call3', @p1, '0105552000', 'NONE', 'Q5', 'P1500', 'S1510', '3')",
			new DateTime(2026, 1, 31, 11, 0, 0), new DateTime(2026, 2, 1, 11, 0, 0));
		string days = site.Ax("Conductor/axCall_Trace.aspx", "tp=i&id=0105552&sdt=20260131&edt=20260201");
		Assert.InRange(days.IndexOf("t15call3"), 0, days.IndexOf("t15call2"));
		Assert.Contains("<td>" + d + "  11:04:00</td><td>00:03:00</td><td>Answered</td><td>Trace Agent</td>", site.Ax("Conductor/axCall_Trace.aspx", "tp=p&id=t15call1"));
		Assert.Contains("<td>Connected</td><td>Test Split</td>", site.Ax("Conductor/axCall_Trace.aspx", "tp=q&id=t15call1"));
		Assert.Contains("<td>11:01:00</td><td>11:04:00</td><td>00:03:00</td><td>ACD In</td><td>0105551234</td>",
			site.Ax("Conductor/axAgent_Trace.aspx", "id=t15tr&sdt=" + today + "&ctp=0"));
		Assert.Equal("<div class=\"noList\">No data found.</div>", site.Ax("Conductor/axAgent_Trace.aspx", "id=t15tr&sdt=" + today + "&ctp=" + E("80:81")));

		// What the supervisor did (here: a completion code removed) by type, and for Excel.
		Assert.Contains("<a href=\"?id=t15sup\">Test Supervisor</a>", site.Send("Conductor/Admin_Log.aspx", null));
		site.Ax("Conductor/axGroupRltCode_Input.ashx", "tp=d&ctp=l&uc=Q5&lc=77");
		Assert.Contains("[Remove] Completion Code : Q5 / 77", site.Ax("Conductor/axAdminLog.aspx", "id=t15sup&sdt=" + today + "&edt=" + today + "&wtp=2"));
		Assert.Equal("<div class=\"noList\">No data found.</div>", site.Ax("Conductor/axAdminLog.aspx", "id=t15sup&sdt=" + today + "&edt=" + today + "&wtp=1"));
		Assert.Contains("[Remove] Completion Code : Q5 / 77", site.Send("Conductor/axAdminLog.aspx?toxl=xl&id=t15sup&sdt=" + today + "&edt=" + today + "&wtp=0", null));
		Assert.Equal("attachment;filename=Supervisor_Login_History.xls", site.Disposition);
	}

	[Fact]
	public void BlendingAndPclessAgentControl_ReachTheServer()
	{
		AddAgent("t15bl", "Blend Agent", "2017");
		Assert.Contains("<td><input type=\"checkbox\" id=\"t15bl\" /></td><td>t15bl</td><td>Blend Agent</td><td>Available</td>",
			site.Ax("Conductor/axAdmin_Blending.aspx", Split));
		long from = SiteSession.CtiLogLength();
		Assert.Equal("SUCC", site.Ax("Conductor/axAdmin_Blending.aspx", "tp=q&lst=t15bl&bds=" + E("Q5;P1500;S1520")));
		Assert.Contains("18828 127.0.0.1 MCB seq=0 tel= flag=S err=00000 rsv=      data=[00Q5P1500S1520            01t15bl   ]", SiteSession.CtiLogSince(from, " MCB "));
		Assert.Equal("S1520", db.Scalar("SELECT BLEND_SECOND_GID FROM SMC_AGENT_INFO WHERE AGENT_ID = 't15bl'"));
		from = SiteSession.CtiLogLength();
		Assert.Equal("SUCC", site.Ax("Conductor/AxPacketWork.aspx", "cls=cc&an=t15bl&gid=" + E("Q5;P1500;S1510")));
		Assert.Contains("data=[00Q5P1500S1510************01t15bl   ]", SiteSession.CtiLogSince(from, " MCB "));
		Assert.Equal("Error", site.Ax("Conductor/AxPacketWork.aspx", "cls=bd&an=t15bl&gid=Q5"));
		from = SiteSession.CtiLogLength();
		site.Ax("Conductor/AxPacketWork.aspx", "cls=rs&an=2017");
		Assert.Contains("ACC seq=0 tel= flag=S err=00000 rsv=      data=[2017    ]", SiteSession.CtiLogSince(from, " ACC "));

		// A PC-less agent: login waits for the server's answer (PLI), a break and the wrap-up time go as PLB and PLW.
		db.Exec("INSERT INTO SMC_AGENT_INFO (CENTER_ID, AGENT_ID, AGENT_NAME, AREA_CODE, PRIMARY_GID, SECOND_GID, AGENT_SKILL, USE_CHK, PCLESS_AGENT_FLAG, PCLESS_AGENT_TELNO) " +
			"VALUES ('00', 't15pc', 'Phone Agent', 'Q5', 'P1500', 'S1510', '001', 'Y', 'Y', '2018')");
		Assert.Contains("<td>2018</td><td>t15pc</td><td>Phone Agent</td><td>-</td><td><a href=\"?#dv_bktype\" id=\"slnk_t15pc;2018\" onclick=\"ppSts(this,'t15pc;2018','Z'); return false;\">Logged Out</a>",
			site.Ax("Conductor/axPclessAgentCtl.aspx", "tp=s&" + Split));
		from = SiteSession.CtiLogLength();
		Assert.Equal("SUCC", site.Ax("Conductor/AxPacketWork.aspx", "cls=po&cmd=I&an=" + E("t15pc:2018")));
		Assert.Contains("18828 127.0.0.1 PLI seq=0 tel= flag=S err=00000 rsv=00000 data=[1   t15pc   2018    ] replied", SiteSession.CtiLogSince(from, " PLI "));
		Assert.Equal("WRONG_PARAMETER", site.Ax("Conductor/AxPacketWork.aspx", "cls=po&cmd=I&an=t15pc"));
		from = SiteSession.CtiLogLength();
		Assert.Equal("{\"result\":\"SUCC\",\"sts\":\"Logged Out\",\"wtime\":\"0\"}", site.Ax("Conductor/axPclessAgentCtl.aspx", "tp=STS&stp=W&id=" + E("t15pc;2018")));
		Assert.Contains("PLB seq=0 tel= flag=S err=00000 rsv=00000 data=[O  1   t15pc   2018    ]", SiteSession.CtiLogSince(from, " PLB "));
		from = SiteSession.CtiLogLength();
		site.Ax("Conductor/axPclessAgentCtl.aspx", "tp=WTM&pm=25&id=" + E("t15pc;2018"));
		Assert.Contains("PLW seq=0 tel= flag=S err=00000 rsv=00000 data=[25  1   t15pc   2018    ]", SiteSession.CtiLogSince(from, " PLW "));
		Assert.Equal(25, Convert.ToInt32(db.Scalar("SELECT PCLESS_AGENT_WRAPUP_TIME FROM SMC_AGENT_INFO WHERE AGENT_ID = 't15pc'")));
	}

	[Fact]
	public void MessageToAgents_ReachesTheAgentPort()
	{
		AgentsOnAgentPort();
		AddAgent("t15ms", "Message Agent", "2019");
		string page = site.Send("Conductor/Msg_Send.aspx", null);
		string wbt = Regex.Match(page, "id=\"hd_wbt\" type=\"hidden\" value=\"([^\"]*)\"").Groups[1].Value;
		Assert.Contains("<td><input type=\"checkbox\" /></td><td>t15ms</td><td>Message Agent</td><td>1</td>", site.Ax("Conductor/axMsg_Send.aspx", Split));

		long from = SiteSession.CtiLogLength();
		Assert.Equal("{ \"agent\":[{\"id\":\"t15ms:2019:127.0.0.1\",\"result\":\"success\"},{\"id\":\"t15nobody:1:127.0.0.1\",\"result\":\"fail\"},{\"id\":\"\",\"result\":\"\"}] }",
			site.Ax("Conductor/axMsg_Send.aspx", "tp=q&lst=" + E("t15ms:2019:127.0.0.1;t15nobody:1:127.0.0.1") + "&wbt=" + E(wbt) + "&msg=" + E("Team meeting at 3")));
		Assert.Contains("7001 127.0.0.1 MSG seq=1 tel=00000 flag=S err=00000 rsv=      data=[Team meeting at 3]", SiteSession.CtiLogSince(from, "Team meeting"));
	}

	[Fact]
	public void Monitoring_WallboardChartsAgentsAndResults()
	{
		// The wallboard figures of the CTI stand-in's settings, polled in the background: the first answers may come before them.
		string board = "";
		for (int i = 0; i < 30 && !board.StartsWith("{"); i++)
		{
			if (i > 0) Thread.Sleep(300);
			board = site.Ax("Conductor/axMonitoring.aspx", "svl=5");
		}
		Assert.StartsWith("{\"Data\":{\"Server\":{\"WaitTime\":\"00:02:05\",\"AnsRate\":\"95\",\"WaitCalls\":\"3\",\"LoginCnt\":\"12\",\"SvcLvl\":\"80\"},\"Splits\":[{\"GID\":\"S1110\",\"Val\":[\"00:00:40\",\"2\"", board);

		// The page script's chart of waiting calls by split, and the page's own chart of the day's calls.
		string src = site.Ax("Conductor/axChart.aspx", "tp=5&nm=" + E("S1110;S1120") + "&val=" + E("2;0"));
		Assert.StartsWith("../Lib/OWC_Handler.ashx?", src);
		AssertPng("Lib/" + src.Substring(7), 500, 250);
		db.Exec("DELETE FROM SMC_VMS_CALL_MONI WHERE SVC_DT = @p0 AND SVC_HH = 't5'", DateTime.Today);
		db.Later("DELETE FROM SMC_VMS_CALL_MONI WHERE SVC_DT = @p0 AND SVC_HH = 't5'", DateTime.Today);
		db.Exec("INSERT INTO SMC_VMS_CALL_MONI (SVC_DT, SVC_HH, AGT_CNT, ABD_CNT) VALUES (@p0, 't5', 10, 2)", DateTime.Today);
		string img = Regex.Match(site.Send("Conductor/Monitoring.aspx", null), "<img src=\"\\.\\./Lib/(OWC_Handler\\.ashx\\?[^\"]*)\" id=\"imgChart\"").Groups[1].Value;
		Assert.NotEqual("", img);
		AssertPng("Lib/" + img, 500, 300);

		// The split's agents, one agent's calls today and results with their pie chart.
		AddAgent("t15mo", "Monitored Agent", "2020");
		Assert.Contains("<td>2020</td><td><a id=\"t15mo:2020:N\" href=\"#dvAgtFunc\" onclick=\"showPop(); return false;\">t15mo</a></td><td>Monitored Agent</td><td>-</td><td>Available</td>",
			site.Ax("Conductor/AxGroupAgt.ashx", "sts=%25&gid=" + E("Q5;P1500;S1510")));
		Assert.Equal("<div class=\"noList\">No data found.</div>", site.Ax("Conductor/axAgent_Trace.aspx", "id=t15mo&sdt=" + today + "&ctp=0"));
		db.Exec("INSERT INTO SMC_AGENT_ACTUAL_MONI (CENTER_ID, AGENT_ID, WORK_DT, IB_CALL_CNT1, OB_CALL_CNT1, OB_CALL_CNT3, OB_CALL_CNT6, OB_CALL_CNT7, BUSY_TIME61, " +
			"BUSY_TIME81, BUSY_TIME83, BUSY_TIME86, BUSY_TIME87, LOGIN_TIME, WAIT_TIME, SAVE_TIME) VALUES ('00', 't15mo', @p0, 4, 1, 0, 0, 0, 600, 120, 0, 0, 0, 3600, 1800, 300)", DateTime.Today);
		string result = site.Send("Conductor/GroupAgent_Result.aspx?aid=t15mo", null);
		Assert.Contains("<h4>Monitored Agent [t15mo]</h4>", result);
		Assert.Contains("<span id=\"Lbl_BusyTime\">00:12:00</span>", result);
		string chart = HttpUtility.HtmlDecode(Regex.Match(result, "<img id=\"Img_Chart\" src=\"\\.\\./(Lib/Chart\\.aspx\\?[^\"]*)\"").Groups[1].Value);
		Assert.Contains("&s0l0=1800&s0l1=720&s0l2=300", chart);
		AssertPng(chart.Replace(" ", "%20"), 300, 200);
	}
}
