using System;
using System.Text;
using System.Text.RegularExpressions;
using System.Web;
using WFM70.Lib;
using Xunit;

// The set-up pages of the supervisor web site (013_WFM70): organisation, IVR services, skill routing,
// system parameters, lines, servers and application settings, driven over HTTP on loopback as their
// pages' scripts call them (POST ws=ajax&tp=...), after a login through Default.aspx; against the site,
// the CTI server stand-in and the database stand-in that .ci/services.d starts. The licence row, the
// supervisor and every row a case writes are removed afterwards.
public class WebPagesSetupTests : IDisposable
{
	/// <summary>
	/// Used twice: the constructor creates this supervisor, and every Browser logs in with it, so
	/// the two must stay in step.
	/// </summary>
	const string Supervisor = "t14sup";
	const string Password = "pw14";

	readonly SiteDatabase db = new SiteDatabase();
	/// <summary>
	/// Log offset taken once per case. Every CtiPackets call in a test searches from here, so later
	/// checks also see earlier packets and must match on text unique to the packet wanted.
	/// </summary>
	readonly long ctiLogStart;

	/// <summary>
	/// A failure while setting up disposes db before rethrowing, so the licence rows are put back
	/// even though no test runs. The log offset is taken only after setup has succeeded.
	/// </summary>
	public WebPagesSetupTests()
	{
		// The site reads the first licence row: this case's is the only one while it runs (its count leaves room for
		// the supervisors other cases left logged in); the rows that were there are put back afterwards.
		try
		{
			db.OnlyLicence(914, "2");
			// Area A1 is the seed area that the IVR, skill-routing and overflow cases address as
			// A1:P1100:S1120.
			db.AddSupervisor(Supervisor, Password, 1, "A1");
		}
		catch { Dispose(); throw; }
		ctiLogStart = SiteSession.CtiLogLength();
	}

	public void Dispose()
	{
		db.Dispose();
	}

	/// <summary>
	/// Returns null both for no row and for a NULL column, otherwise the value's text. A COUNT(*)
	/// therefore comes back as "0", which is what AppSettings compares against.
	/// </summary>
	string Scalar(string sql)
	{
		object o = db.Scalar(sql);
		return o == null || o is DBNull ? null : o.ToString();
	}

	// The packets the CTI server stand-in logged since the case began, waiting a little for the text expected.
	string CtiPackets(string expected)
	{
		return SiteSession.CtiLogSince(ctiLogStart, expected);
	}

	// A logged-in browser session (cookies kept) that posts to the Conductor pages as their scripts do.
	class Browser
	{
		/// <summary>
		/// Logging in happens when the Browser is constructed, so each test starts its own cookie
		/// session.
		/// </summary>
		readonly SiteSession site = SiteSession.LoggedIn(Supervisor, Password);

		/// <summary>
		/// Fails the test when the fetched page text contains ErrorPage.aspx; AJAX answers from Ax
		/// are not checked this way.
		/// </summary>
		public string Page(string page) { return NoError(site.Get("Conductor/" + page)); }

		// One AJAX call: the fields are name, value, name, value, ...
		public string Ax(string page, params string[] fields)
		{
			StringBuilder form = new StringBuilder();
			// Pairs are read two at a time, and a trailing name without a value is dropped. Only
			// values are URL-encoded: ("tp","i","name","X Div") gives "tp=i&name=X+Div".
			for (int i = 0; i + 1 < fields.Length; i += 2)
				form.Append(i == 0 ? "" : "&").Append(fields[i]).Append('=').Append(HttpUtility.UrlEncode(fields[i + 1]));
			return site.Ax("Conductor/" + page, form.ToString());
		}

		static string NoError(string text)
		{
			Assert.DoesNotContain("ErrorPage.aspx", text);
			return text;
		}
	}

	// Adds a division, a group in it and a split in that group, as Pgid_Info's script does; returns their codes.
	string[] AddOrganisation(Browser b, string tag)
	{
		// Queued before the inserts so that a failure part-way still removes what was made. Rows
		// are found by name because the codes are assigned by the site.
		db.Later("DELETE FROM SMC_AREA_CODE_INFO WHERE AREA_NAME = @p0", tag + " Div");
		db.Later("DELETE FROM SMC_AGENT_GROUP_INFO WHERE GROUP_NAME IN (@p0, @p1)", tag + " Grp", tag + " Split");

		string list = b.Ax("axArea_Info.aspx", "tp", "i", "name", tag + " Div", "desc", "made by a test");
		// The site chooses the division code, so it is read back from the list's link next to the
		// name; an empty capture means the name was not listed.
		string ds = Regex.Match(list, "href=\"\\?id=([^\"]*)\"[^>]*>" + tag + " Div<").Groups[1].Value;
		Assert.NotEqual("", ds);

		list = b.Ax("axPGID_Info.aspx", "tp", "i", "ds", ds, "name", tag + " Grp");
		// The group code is read from the gp= part of the group link in the returned list.
		string gp = Regex.Match(list, "gp=([^\"]*)\"[^>]*>" + tag + " Grp<").Groups[1].Value;
		Assert.NotEqual("", gp);

		// The split insert posts every field its page sends; the update in the organisation test
		// changes these values.
		list = b.Ax("axSGID_Info.aspx", "tp", "i", "ds", ds, "gp", gp, "name", tag + " Split", "use", "Y", "io", "I",
			"qatime", "30", "wutime", "10", "sctime", "0", "cuse", "N", "ofuse", "N", "oftype", "G", "ofdest", "", "oftime", "120");
		string sp = Regex.Match(list, "sp=([^\"]*)\"[^>]*>" + tag + " Split<").Groups[1].Value;
		Assert.NotEqual("", sp);
		return new string[] { ds, gp, sp };
	}

	[Fact]
	public void Organisation_DivisionGroupAndSplit_AreAddedUpdatedAndListed_AndTheCtiServerHearsOfTheSplit()
	{
		Browser b = new Browser();
		string[] id = AddOrganisation(b, "T14org");
		string ds = id[0], gp = id[1], sp = id[2];

		// The page's tree lists the new division; the group list of the division holds the group.
		Assert.Contains("?ds=" + ds + "\" class=\"lbDivision\">T14org Div<", b.Page("Pgid_Info.aspx"));
		Assert.Contains(">T14org Grp<", b.Ax("axPGID_Info.aspx", "ds", ds));

		// Renaming changes AREA_NAME, so the clean-up queued by the old name would miss the row; a
		// second clean-up by the new name follows.
		Assert.Contains("\"name\" : \"T14org Div2\"", b.Ax("axArea_Info.aspx", "tp", "u", "id", ds, "name", "T14org Div2", "desc", ""));
		db.Later("DELETE FROM SMC_AREA_CODE_INFO WHERE AREA_NAME = 'T14org Div2'");

		// The update switches the split to outbound and overflow to a telephone destination, both
		// of which the answer echoes.
		string answer = b.Ax("axSGID_Info.aspx", "tp", "u", "ds", ds, "gp", gp, "sp", sp, "name", "T14org Split", "use", "Y", "io", "O",
			"qatime", "20", "wutime", "5", "sctime", "3", "cuse", "Y", "ofuse", "Y", "oftype", "T", "ofdest", "5551234", "oftime", "60");
		Assert.StartsWith("{\"result\":\"SUCC\", \"info\":{\"sp\":\"" + sp + "\"", answer);
		Assert.Contains("\"io\":\"O\"", answer);
		Assert.Contains("\"ofdest\":\"5551234\"", answer);
		// The list shows overflow time and destination, with the arrow HTML-escaped as -&gt;.
		Assert.Contains("60sec -&gt; 5551234", b.Ax("axSGID_Info.aspx", "ds", ds, "gp", gp));

		// The split's add and change reach the CTI server as MCG packets: action, centre, division, group, split.
		Assert.Contains("MCG seq=0 tel= flag=S err=00000 rsv=      data=[A00" + ds + gp + sp + "]", CtiPackets("[A00" + ds + gp + sp));
		Assert.Contains("MCG seq=0 tel= flag=S err=00000 rsv=      data=[M00" + ds + gp + sp + "]", CtiPackets("[M00" + ds + gp + sp));

		// A division is deleted only when it has no groups left.
		StringManager texts = new StringManager(new System.Globalization.CultureInfo("en"));
		// The expected refusal is built from the English string resources, so the check follows
		// the resource text. The division still holds its group, which is why the delete is
		// refused.
		Assert.Equal(string.Format(texts.GetStringRes("Msg_DeleteSubFirst"), texts.GetStringRes("Group_Primary")), b.Ax("axArea_Info.aspx", "tp", "d", "id", ds));
	}

	[Fact]
	public void Split_UsedByAnIvrServiceOrByDidRouting_IsNotDeletedNorDisabled_UntilFreed()
	{
		Browser b = new Browser();
		string[] id = AddOrganisation(b, "T14use");
		string ds = id[0], gp = id[1], sp = id[2];

		db.Later("DELETE FROM SMC_VMS_SVC WHERE SVC_NAME = 'T14use Svc'");
		// The service points at the new split as ds:gp:sp, making the split referenced.
		b.Ax("axIVR_Info.aspx", "tp", "i", "use", "Y", "name", "T14use Svc", "desc", "", "gid", ds + ":" + gp + ":" + sp);
		string refused = b.Ax("axSGID_Info.aspx", "tp", "d", "ds", ds, "gp", gp, "sp", sp);
		Assert.StartsWith("Can't make disable or delete this Split because it is referenced by", refused);
		Assert.Contains("- IVR Service", refused);
		// Disabling the split (use N) is refused with the same reference list as deleting it.
		Assert.Contains("- IVR Service", b.Ax("axSGID_Info.aspx", "tp", "u", "ds", ds, "gp", gp, "sp", sp, "name", "T14use Split", "use", "N"));
		Assert.Contains(">T14use Split<", b.Ax("axSGID_Info.aspx", "ds", ds, "gp", gp));

		// The service is removed so that the only remaining reference is the DID routing row
		// inserted next.
		db.Exec("DELETE FROM SMC_VMS_SVC WHERE SVC_NAME = 'T14use Svc'");
		db.Later("DELETE FROM SMC_ROUTE_DNIS_ANI WHERE DEST_SECOND_GID = @p0", sp);
		db.Exec("INSERT INTO SMC_ROUTE_DNIS_ANI (DEST_FLAG, DEST_CENTER_ID, DEST_AREA_CODE, DEST_PRIMARY_GID, DEST_SECOND_GID) VALUES ('G', '00', @p0, @p1, @p2)", ds, gp, sp);
		refused = b.Ax("axSGID_Info.aspx", "tp", "d", "ds", ds, "gp", gp, "sp", sp);
		Assert.Contains("- DID/CLI Routing", refused);
		// The refusal lists only references that exist now, so the removed IVR service must no
		// longer appear.
		Assert.DoesNotContain("- IVR Service", refused);

		db.Exec("DELETE FROM SMC_ROUTE_DNIS_ANI WHERE DEST_SECOND_GID = @p0", sp);
		// With no references left the delete goes through and the split's list is empty. A D
		// packet then reaches the CTI server.
		Assert.Equal("<div class=\"noList\">No data found.</div>", b.Ax("axSGID_Info.aspx", "tp", "d", "ds", ds, "gp", gp, "sp", sp));
		Assert.Contains("MCG seq=0 tel= flag=S err=00000 rsv=      data=[D00" + ds + gp + sp + "]", CtiPackets("[D00" + ds + gp + sp));
	}

	[Fact]
	public void IvrService_IsAddedToASplit_ListedThere_AndUpdated()
	{
		Browser b = new Browser();
		// Both names are queued for clean-up because the update renames the service.
		db.Later("DELETE FROM SMC_VMS_SVC WHERE SVC_NAME IN ('T14 Svc', 'T14 Svc2')");
		string list = b.Ax("axIVR_Info.aspx", "tp", "i", "use", "Y", "name", "T14 Svc", "desc", "menu", "gid", "A1:P1100:S1120");
		// The link mixes &amp; and a bare & exactly as the page writes it, so the pattern copies
		// that mix.
		string code = Regex.Match(list, "\\?id=([^&]*)&amp;ds=A1&amp;gp=P1100&sp=S1120\"[^>]*>T14 Svc<").Groups[1].Value;
		Assert.StartsWith("CS1120", code);
		Assert.Contains(">T14 Svc<", b.Ax("axIVR_Info.aspx", "ds", "A1", "gp", "P1100", "sp", "S1120"));
		Assert.Equal("Name is already used", b.Ax("axIVR_Info.aspx", "tp", "i", "use", "Y", "name", "T14 Svc", "gid", "A1:P1100:S1120"));

		string json = b.Ax("axIVR_Info.aspx", "tp", "u", "id", code, "use", "N", "name", "T14 Svc2", "desc", "menu 2", "gid", "A1:P1100:S1120");
		// The answer resolves the gid to the seed group's name and full path.
		Assert.Equal("{\"id\" : \"" + code + "\",\"name\" : \"T14 Svc2\",\"desc\" : \"menu 2\",\"use\" : \"N\",\"gid\" : \"A1:P1100:S1120\"," +
			"\"gname\" : \"Outbound\",\"gfname\" : \"Centre / Service / Outbound\"}", json);
		string page = b.Page("IVR_Info.aspx");
		Assert.Contains("IVR Service List", page);
		Assert.Contains("href=\"?ds=A1&amp;gp=P1100&amp;sp=S1120\"", page);
	}

	[Fact]
	public void SkillRouting_OfASplit_IsSavedListedAndDeleted()
	{
		Browser b = new Browser();
		db.Later("DELETE FROM SMC_VMS_LEVEL_ROUTING WHERE CENTER_ID = '00' AND SECOND_GID = 'S1120'");
		// Deleted now as well as queued, so the split starts and ends with no routing row.
		db.Exec("DELETE FROM SMC_VMS_LEVEL_ROUTING WHERE CENTER_ID = '00' AND SECOND_GID = 'S1120'");

		// With no row, the defaults come back: use N, minimum and maximum 1, search time 0.
		Assert.Equal("{\"use\":\"N\",\"min\":\"1\",\"max\":\"1\",\"stime\":\"0\"}", b.Ax("axSkillBasedRoute.aspx", "tp", "q", "ds", "A1", "gp", "P1100", "sp", "S1120"));
		string one = b.Ax("axSkillBasedRoute.aspx", "tp", "u", "ds", "A1", "gp", "P1100", "sp", "S1120", "use", "Y", "min", "1", "max", "9", "stime", "30");
		// The levels read from highest to lowest: min 1 and max 9 give "Skill 9 to Skill 1".
		Assert.Equal("{\"gname\":\"Outbound\",\"use\":\"Y\",\"lvls\":\"Skill 9 to Skill 1\",\"stime\":\"Search After 30 sec\"}", one);
		string list = b.Ax("axSkillBasedRoute.aspx", "ds", "A1", "gp", "P1100");
		Assert.Contains("<td class=\"use\"><span class=\"hide\">Y</span></td><td><a href=\"?ds=A1&gp=P1100&sp=S1120\" onclick=\"return getInf(this);\">Outbound</a></td>" +
			"<td>- Skill 9 to Skill 1</td><td>- Search After 30 sec</td>", list);

		list = b.Ax("axSkillBasedRoute.aspx", "tp", "d", "ds", "A1", "gp", "P1100", "sp", "S1120");
		Assert.Contains(">Outbound</a></td><td>- No Skill Routing Assigned</td>", list);
		// Deleting through the page removes the row, and the list shows the split as unassigned.
		Assert.Equal("0", Scalar("SELECT COUNT(*) FROM SMC_VMS_LEVEL_ROUTING WHERE CENTER_ID = '00' AND SECOND_GID = 'S1120'"));
	}

	[Fact]
	public void SystemParameter_IsSavedReadBackAndSentToTheCtiServer_AndTheQueueOverflowAsAGroupChange()
	{
		Browser b = new Browser();
		// the row as the seed ships it, put back afterwards (the later statements run last first)
		db.Later("INSERT INTO SMC_INI (CENTER_ID, SECTION, KEYWORD, USECHK, VALUE, REMARK) VALUES ('00', 'ICDINFO', 'SUPERVISOR_NUM', 'N', '0', '')");
		db.Later("DELETE FROM SMC_INI WHERE CENTER_ID = '00' AND KEYWORD = 'SUPERVISOR_NUM'");
		// Resets the row to its seed values now, so the case does not depend on what earlier runs
		// left.
		db.Exec("DELETE FROM SMC_INI WHERE CENTER_ID = '00' AND KEYWORD = 'SUPERVISOR_NUM'");
		db.Exec("INSERT INTO SMC_INI (CENTER_ID, SECTION, KEYWORD, USECHK, VALUE, REMARK) VALUES ('00', 'ICDINFO', 'SUPERVISOR_NUM', 'N', '0', '')");

		// The saved value comes back padded with a trailing space, and use Y is reported as the
		// class "avail".
		Assert.Equal("{\"val\":\"2000 \",\"use\":\"avail\",\"desc\":\"night desk\"}",
			b.Ax("axICR_Info_cs.aspx", "tp", "u", "key", "SUPERVISOR_NUM", "use", "Y", "val", "2000", "desc", "night desk"));
		Assert.Equal("{\"key\" : \"SUPERVISOR_NUM\",\"val\" : \"2000\",\"desc\" : \"night desk\",\"use\" : \"Y\"}",
			b.Ax("axICR_Info_cs.aspx", "key", "SUPERVISOR_NUM"));
		Assert.Contains("<a href=\"?key=SUPERVISOR_NUM\" class=\"avail\">Supervisor Number</a><span>: 2000</span>", b.Page("ICR_Info.aspx"));
		Assert.Contains("ICR seq=0 tel= flag=S err=00000 rsv=      data=[ICDINFO        SUPERVISOR_NUM Y2000      ]", CtiPackets("SUPERVISOR_NUM Y2000"));

		// The IVR queue overflow is the group row 00000 the seed ships (put back afterwards); its change goes to the CTI
		// server as an MCG packet, and the list read again shows the target group's name.
		db.RestoreLater("SMC_AGENT_GROUP_INFO", "CENTER_ID = '00' AND SECOND_GID = '00000'", "USE_CHK", "WAIT_STATE", "WAIT_MAX_QUEUE_TIME",
			"TABLE_ID", "WAIT_CENTER_ID", "WAIT_AREA_CODE", "WAIT_PRIMARY_GID", "WAIT_SECOND_GID", "WAIT_DEST_TEL");
		// Overflow type G sends the queue to a group, given as ds:gp:sp; the answer shows it
		// prefixed with [S].
		Assert.Equal("{\"oftrg\":\"[S] A1:P1100:S1120\",\"qtm\":\"60 sec\",\"priority\":\"Queue Msg.\"}",
			b.Ax("axICR_Info_cs.aspx", "tp", "u", "key", "IVROVERFLOW", "oftp", "G", "priority", "V", "val", "60", "gid", "A1:P1100:S1120", "oftrg", "A1:P1100:S1120"));
		Assert.Equal("{\"key\" : \"IVROVERFLOW\",\"use\" : \"Y\",\"oftp\" : \"G\",\"oftrg\" : \"A1:P1100:S1120\",\"desc\" : \"Outbound\",\"priority\" : \"V\",\"val\" : \"60\"}",
			b.Ax("axICR_Info_cs.aspx", "key", "IVROVERFLOW"));
		Assert.Contains("Overflow: [S] Outbound", b.Page("ICR_Info.aspx"));
		// The regex fixes the packet's padded layout with repeat counts, so any change of field
		// width fails here.
		Assert.Matches("MCG seq=0 .*data=\\[M00000000000000IVR Group {21}YIV00000000A1P1100S1120 {32}GS0{8} {250}0{7}0060", CtiPackets("IVR Group"));
	}

	[Fact]
	public void Lines_ARangeOfPortsIsAdded_OneUpdated_AndOneDeleted()
	{
		Browser b = new Browser();
		db.Later("DELETE FROM SMC_LINE_INFO WHERE USE_TYPE = 'AGT' AND TEL_NO IN ('91401', '91402', '91403', '091404', '091405')");
		// Ports from an earlier run are removed now, as well as afterwards.
		db.Exec("DELETE FROM SMC_LINE_INFO WHERE USE_TYPE = 'AGT' AND TEL_NO IN ('91401', '91402', '91403', '091404', '091405')");

		// A start and end number add every port in the range: 91401 to 91403 gives three rows.
		string list = b.Ax("axLine_Info.aspx", "tp", "i", "ptp", "AGT", "node", "1", "snum", "91401", "enum", "91403", "use", "A", "sysip", "", "ivrtp", "2", "rrule", "---");
		foreach (string num in new string[] { "91401", "91402", "91403" })
			Assert.Contains("<a href=\"?ptp=AGT&node=1&snum=" + num + "\" class=\"avail\"", list);
		// Adding a port that already exists returns the Msg_Exist_Param resource formatted with
		// "Port".
		Assert.Equal(string.Format(new StringManager(new System.Globalization.CultureInfo("en")).GetStringRes("Msg_Exist_Param"), "Port"),
			b.Ax("axLine_Info.aspx", "tp", "i", "ptp", "AGT", "node", "1", "snum", "91402", "use", "A", "sysip", "", "rrule", "---"));

		Assert.Equal("{\"ptp\": \"AGT\",\"use\": \"X\",\"sdnum\": \"91402\",\"ednum\": \"0\",\"node\": \"1\",\"rrule\": \"DA-\",\"sysip\": \"\"}",
			b.Ax("axLine_Info.aspx", "tp", "u", "ptp", "AGT", "node", "1", "snum", "91402", "use", "X", "sysip", "", "ivrtp", "2", "rrule", "DA-"));
		list = b.Ax("axLine_Info.aspx", "tp", "d", "ptp", "AGT", "node", "1", "snum", "91403");
		// Use X shows the updated port with class unavail; the deleted port leaves the list.
		Assert.Contains("snum=91402\" class=\"unavail\"", list);
		Assert.DoesNotContain("snum=91403\"", list);
		// Start and end of one length: the numbers keep their leading zero.
		Assert.Contains("snum=091405\" class=\"avail\"", b.Ax("axLine_Info.aspx", "tp", "i", "ptp", "AGT", "node", "1", "snum", "091404", "enum", "091405", "use", "A", "sysip", "", "ivrtp", "2", "rrule", "---"));
		Assert.Contains("<a class=\"nodeCap lbDivision\" href=\"?ptp=AGT\">Agent Stations</a>", b.Page("Line_Info.aspx"));
	}

	[Fact]
	public void Server_IsAdded_Listed_AndRefusedTwice()
	{
		Browser b = new Browser();
		// The server row is found by its IP for clean-up.
		db.Later("DELETE FROM SMC_DEVICE_INFO WHERE MAJOR_CD = 'IVR' AND REMARK1 = '127.0.0.14'");
		string list = b.Ax("axCodeInfo_Add.aspx", "tp", "i", "name", "T14 IVR", "ip", "127.0.0.14", "use", "Y");
		Assert.Contains("<td class=\"use\"><span class=\"hide\">Y</span></td><td><a href=\"?ip=127.0.0.14\" onclick=\"return getInf(this);\">T14 IVR</a></td><td>- 127.0.0.14</td>", list);
		Assert.Equal("{\"name\" : \"T14 IVR\",\"use\" : \"Y\",\"ip\" : \"127.0.0.14\",\"preip\" : \"127.0.0.14\"}", b.Ax("axCodeInfo_Add.aspx", "tp", "q", "ip", "127.0.0.14"));
		// A second server with the same IP is refused, even under another name.
		Assert.Equal("Server already exists.", b.Ax("axCodeInfo_Add.aspx", "tp", "i", "name", "T14 IVR again", "ip", "127.0.0.14", "use", "Y"));
	}

	[Fact]
	public void AppSettings_AreStored_AndHandedToTheCtiServerAsAnApsPacket()
	{
		Browser b = new Browser();
		string[] cols = { "LINK_SERVER", "ACD_SERVER", "SQL_SERVER", "SUM_BATCH_TIME", "WBD_RESET_TIME", "RAW_DATA_LEN", "RAW_DATA_CLEAR_TIME" };
		// An empty table only needs the test's row deleted. Otherwise each column's current value
		// is kept and one UPDATE is queued, e.g. "UPDATE SMC_SYSTEM_ENV SET LINK_SERVER = @p0,
		// ACD_SERVER = @p1, …" with the saved values. Values are read from the first row, and the
		// UPDATE has no WHERE, so every row gets them.
		if (Scalar("SELECT COUNT(*) FROM SMC_SYSTEM_ENV") == "0")
			db.Later("DELETE FROM SMC_SYSTEM_ENV");
		else
		{
			StringBuilder restore = new StringBuilder("UPDATE SMC_SYSTEM_ENV SET ");
			object[] values = new object[cols.Length];
			for (int i = 0; i < cols.Length; i++)
			{
				values[i] = db.Scalar("SELECT " + cols[i] + " FROM SMC_SYSTEM_ENV");
				restore.Append(i == 0 ? "" : ", ").Append(cols[i]).Append(" = @p").Append(i);
			}
			db.Later(restore.ToString(), values);
		}

		Assert.Equal("SUCC", b.Ax("axSystem_AppSetting.aspx", "cmd", "0", "lnk", "127.0.0.2", "acd", "127.0.0.3", "sql", "127.0.0.4"));
		Assert.Equal("127.0.0.3", Scalar("SELECT ACD_SERVER FROM SMC_SYSTEM_ENV"));
		// cmd 1 carries the times. The checks show ctm is stored as SUM_BATCH_TIME and rtm as
		// RAW_DATA_CLEAR_TIME.
		Assert.Equal("SUCC", b.Ax("axSystem_AppSetting.aspx", "cmd", "1", "rtm", "0130", "wtm", "0700", "ctm", "0015", "rlen", "60"));
		Assert.Equal("0015", Scalar("SELECT SUM_BATCH_TIME FROM SMC_SYSTEM_ENV"));
		Assert.Equal("0130", Scalar("SELECT RAW_DATA_CLEAR_TIME FROM SMC_SYSTEM_ENV"));

		// Each save sends an APS packet whose data starts with the cmd digit, 0 for servers and 1
		// for times, followed by padded fields.
		Assert.Contains("2555 127.0.0.1 APS seq=0 tel= flag=S err=00000 rsv=      data=[0127.0.0.2" + new string(' ', 23) + "127.0.0.3", CtiPackets("[0127.0.0.2"));
		Assert.Contains("APS seq=0 tel= flag=S err=00000 rsv=      data=[1" + new string(' ', 96) + "60  0130" + "0015" + "0700" + "00000000]", CtiPackets("60  0130"));
	}
}
