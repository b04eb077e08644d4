/*
 * Each fact gets a fresh instance, so the constructor's licence row, supervisor and login are set
 * up again for every case. Before writing a row, a case registers its undo with db.Later, so
 * Dispose puts the database back last-change-first even when an assertion fails partway. Full
 * pages are read with site.Send, and the ax calls that page scripts make go through site.Ax. The
 * menu-rights case is the only one that changes a file, and it restores the file itself in a
 * finally block.
 */
using System;
using System.IO;
using System.Text;
using System.Web;
using WFM70.Lib;
using Xunit;

// The web site's pages for agents, PC-less agents, supervisors, assignment, level names, security
// levels and menu rights (013_WFM70 Conductor), driven over HTTP on loopback as their scripts do,
// logged in through Default.aspx as a supervisor of this test, against the site and the database and
// CTI server stand-ins that .ci/services.d starts. The licence row, the supervisor and every row a
// case writes are removed afterwards; ConMenu.xml gets its bytes back.
public class WebPagesAgentsTests : IDisposable
{
	/// <summary>
	/// The supervisor every case logs in as. AddSupervisor stores this password Base64-encoded,
	/// which is the form Default.aspx checks it against.
	/// </summary>
	const string SupId = "t13sup";
	const string SupPassword = "t13pw";

	readonly SiteDatabase db = new SiteDatabase();
	readonly SiteSession site;

	/// <summary>
	/// The steps run in order: the licence comes first, then the supervisor row, because the login
	/// needs both. If any step throws, the catch calls Dispose itself, because a constructor that
	/// throws leaves no object for xUnit to dispose.
	/// </summary>
	public WebPagesAgentsTests()
	{
		// The pages read the first licence row: this case's is the only one while it runs (its count
		// leaves room for the supervisors other cases left logged in).
		try
		{
			// The count 913 also identifies this row later: the PC-less case selects it by
			// SUPERVISOR_COUNT = 913 to change IVR_TYPE. Type "2" is the value under which the VIP
			// box starts enabled.
			db.OnlyLicence(913, "2");
			db.AddSupervisor(SupId, SupPassword, 1, "A1", "Test Supervisor");
			site = SiteSession.LoggedIn(SupId, SupPassword);
		}
		catch { Dispose(); throw; }
	}

	/// <summary>
	/// Only the database holds undo work; the site session needs no closing.
	/// </summary>
	public void Dispose()
	{
		db.Dispose();
	}

	/// <summary>
	/// Encodes the '^'- and ';'-separated lists of the assignment case so they can go in one form
	/// field (';' becomes %3b, '^' becomes %5e, a space becomes '+').
	/// </summary>
	static string E(string s) { return HttpUtility.UrlEncode(s); }

	[Fact]
	public void Agents_AddShowsInTheSplitList_FetchUpdateResetDelete_AndAnExistingIdIsRefused()
	{
		// Registered before the agent exists, so the delete still runs if the insert succeeds but
		// a later assertion fails.
		db.Later("DELETE FROM SMC_AGENT_INFO WHERE AGENT_ID = 't13ag1'");
		string page = site.Send("Conductor/Agent_Info.aspx", null);
		// The link id joins area, primary and secondary group codes with ':'. The same triple
		// comes back as gid in the form fields below.
		Assert.Contains("<a id=\"A1:P1100:S1110\" href=\"?ds=A1&amp;gp=P1100&amp;sp=S1110\"", page);

		// Choosing a split gives its names for the form (tp=h), then its agents.
		Assert.Contains("\"gfname\":\"Centre / Service / Inbound\"", site.Ax("Conductor/axAgent_Info.aspx", "tp=h&ds=A1&gp=P1100&sp=S1110"));
		// Sent twice on purpose: the first tp=i creates the agent, and the identical second one
		// must be refused.
		string fields = "&name=Agent%20T13&desc=first&slvl=3&use=Y&hndv=Y&noans=P&gid=A1:P1100:S1110";
		string list = site.Ax("Conductor/axAgent_Info.aspx", "tp=i&id=t13ag1" + fields);
		Assert.Contains("<a href=\"?id=t13ag1&ds=A1&gp=P1100&sp=S1110\" onclick=\"return getInf(this);\">t13ag1</a></td><td>- Agent T13</td><td>- first</td><td>- Level 3</td>", list);
		Assert.Equal("Agent ID already exists.", site.Ax("Conductor/axAgent_Info.aspx", "tp=i&id=t13ag1" + fields));

		Assert.Contains("\"name\":\"Agent T13\"", site.Ax("Conductor/axAgent_Info.aspx", "tp=q&id=t13ag1"));
		// Moving the agent to S1120 is then checked by listing that split (tp=s).
		string rec = site.Ax("Conductor/axAgent_Info.aspx", "tp=u&id=t13ag1&name=Agent%20Moved&desc=x&slvl=4&use=N&hndv=N&noans=W&gid=A1:P1100:S1120");
		Assert.Contains("\"name\":\"Agent Moved\",\"desc\":\"x\",\"use\":\"N\",\"hndv\":\"N\",\"slvl\":\"4\",\"noans\":\"W\",\"gid\":\"A1:P1100:S1120\"", rec);
		Assert.Contains("t13ag1", site.Ax("Conductor/axAgent_Info.aspx", "tp=s&ds=A1&gp=P1100&sp=S1120"));

		// Overwriting the stored password first makes the reset visible: after tp=p it must read
		// back as Base64 of "4321".
		db.Exec("UPDATE SMC_AGENT_INFO SET PASSWORD = 'x' WHERE AGENT_ID = 't13ag1'");
		Assert.Equal("SUCC", site.Ax("Conductor/axAgent_Info.aspx", "tp=p&id=t13ag1"));
		Assert.Equal(new MyBase64Code().Base64Encode("4321"), db.Scalar("SELECT PASSWORD FROM SMC_AGENT_INFO WHERE AGENT_ID = 't13ag1'"));

		// Deleting answers with the split's refreshed list, which is empty once the only agent in
		// it is gone.
		Assert.Equal("<div class=\"noList\">No data found.</div>", site.Ax("Conductor/axAgent_Info.aspx", "tp=d&id=t13ag1&gid=A1:P1100:S1120"));
	}

	[Fact]
	public void PclessAgents_AddShowsWithItsStation_ExistingIdOrStationRefused_AndTheVipBoxFollowsIvrType()
	{
		// Both prefixes cover every row this case creates: the agents t13pc1/t13pc2 and the two
		// stations.
		db.Later("DELETE FROM SMC_AGENT_INFO WHERE AGENT_ID LIKE 't13pc%'");
		db.Later("DELETE FROM SMC_LINE_INFO WHERE TEL_NO LIKE 't13-%'");
		// The two stations give the form its choices. One is taken by t13pc1, so a second agent on
		// it must be refused, and the other is free for the move.
		db.Exec("INSERT INTO SMC_LINE_INFO (CENTER_ID, USE_TYPE, TEL_NO) VALUES ('00', 'AGT', 't13-5001'), ('00', 'AGT', 't13-5002')");

		string page = site.Send("Conductor/PclessAgent_Info.aspx", null);
		Assert.Contains("<option value=\"t13-5001\">t13-5001</option>", page);
		// With IVR_TYPE "2" from the constructor, the checkbox has no disabled attribute.
		Assert.Matches("<input id=\"chk_hndv\" type=\"checkbox\" name=\"chk_hndv\" />", page);

		string list = site.Ax("Conductor/axPclessAgent_Info.aspx", "tp=i&id=t13pc1&name=Phone%20T13&desc=d&phno=t13-5001&skill=5&use=Y&hndv=Y&noans=P&gid=A1:P1100:S1110");
		Assert.Contains("<td>t13-5001</td><td>- <a href=\"?id=t13pc1&ds=A1&gp=P1100&sp=S1110\" onclick=\"return getInf(this);\">t13pc1</a></td><td>- Phone T13</td>", list);
		Assert.Equal("Agent ID already exists.", site.Ax("Conductor/axPclessAgent_Info.aspx", "tp=i&id=t13pc1&name=Other&phno=t13-5002&gid=A1:P1100:S1110"));
		Assert.Equal("Tel. No. already exists.", site.Ax("Conductor/axPclessAgent_Info.aspx", "tp=i&id=t13pc2&name=Other&phno=t13-5001&gid=A1:P1100:S1110"));
		// The form sends no wrap-up time, so the value 10 comes from the page itself.
		Assert.Equal(10, db.Scalar("SELECT PCLESS_AGENT_WRAPUP_TIME FROM SMC_AGENT_INFO WHERE AGENT_ID = 't13pc1'"));

		string rec = site.Ax("Conductor/axPclessAgent_Info.aspx", "tp=u&id=t13pc1&name=Phone%20T13&desc=d&phno=t13-5002&skill=9&use=Y&hndv=N&noans=W&gid=A1:P1100:S1120");
		Assert.Contains("\"phno\":\"t13-5002\",\"skill\":\"9\",\"noans\":\"W\",\"gid\":\"A1:P1100:S1120\",\"gname\":\"Outbound\"", rec);

		// Without a server IVR (IVR_TYPE other than 2) the VIP box is disabled.
		db.Exec("UPDATE SMC_LICENSE_INFO SET IVR_TYPE = '0' WHERE SUPERVISOR_COUNT = 913");
		Assert.Contains("<input id=\"chk_hndv\" type=\"checkbox\" name=\"chk_hndv\" disabled=\"disabled\" />", site.Send("Conductor/PclessAgent_Info.aspx", null));

		// Deletes on S1120, where the update moved the agent; the list is empty afterwards.
		Assert.Equal("<div class=\"noList\">No data found.</div>", site.Ax("Conductor/axPclessAgent_Info.aspx", "tp=d&id=t13pc1&gid=A1:P1100:S1120"));
	}

	[Fact]
	public void Supervisors_AddShowsInTheManagerList_ExistingIdRefused_UpdateResetDelete()
	{
		db.Later("DELETE FROM SMC_AGENT_INFO WHERE AGENT_ID = 't13mg1'");
		Assert.Contains("<a href=\"?stp=c\" class=\"lbDivision\">", site.Send("Conductor/Manager_Info.aspx", null));

		string fields = "&stp=c&id=t13mg1&name=Manager%20T13&desc=d&use=Y&lvl=3&adel=Y&cdel=N&psw=mgpw";
		string list = site.Ax("Conductor/axManager_Info.aspx", "tp=i" + fields);
		Assert.Contains("<a href=\"?id=t13mg1&amp;stp=c\" onclick=\"return getInf(this);\">t13mg1</a></td><td>- Manager T13</td><td>- d</td><td>- Supervisor Level 3</td>", list);
		Assert.Equal("Supervisor already exists.", site.Ax("Conductor/axManager_Info.aspx", "tp=i" + fields));
		// The psw field is stored Base64-encoded.
		Assert.Equal(new MyBase64Code().Base64Encode("mgpw"), db.Scalar("SELECT PASSWORD FROM SMC_AGENT_INFO WHERE AGENT_ID = 't13mg1'"));

		string rec = site.Ax("Conductor/axManager_Info.aspx", "tp=u&stp=c&id=t13mg1&name=Manager%20Two&desc=e&use=N&lvl=2&adel=N&cdel=Y");
		Assert.Equal("{\"use\" : \"N\",\"id\" : \"t13mg1\",\"stp\" : \"c\",\"name\" : \"Manager Two\",\"lvl\" : \"2\",\"lname\" : \"Supervisor Level 2\",\"adel\" : \"N\",\"cdel\" : \"Y\",\"desc\" : \"e\"}", rec);
		// The update sent no psw, so the password stays as it was.
		Assert.Equal(new MyBase64Code().Base64Encode("mgpw"), db.Scalar("SELECT PASSWORD FROM SMC_AGENT_INFO WHERE AGENT_ID = 't13mg1'"));
		Assert.Equal("SUCC", site.Ax("Conductor/axManager_Info.aspx", "tp=p&stp=c&id=t13mg1"));
		Assert.Equal(new MyBase64Code().Base64Encode("4321"), db.Scalar("SELECT PASSWORD FROM SMC_AGENT_INFO WHERE AGENT_ID = 't13mg1'"));

		// The delete answers with the manager list, which must no longer hold the id.
		Assert.DoesNotContain("t13mg1", site.Ax("Conductor/axManager_Info.aspx", "tp=d&stp=c&id=t13mg1"));
	}

	[Fact]
	public void Assignment_BySplitAndByAgent_ShowsInBothLists()
	{
		db.Later("DELETE FROM SMC_AGENT_INFO WHERE AGENT_ID LIKE 't13as%'");
		db.Later("DELETE FROM SMC_AGENT_MULTI_GROUP WHERE AGENT_ID LIKE 't13as%'");
		// Both agents start in the Inbound split S1110 with priority 1, which the by-agent list
		// shows below.
		db.Exec("INSERT INTO SMC_AGENT_INFO (CENTER_ID, AGENT_ID, AGENT_NAME, AREA_CODE, PRIMARY_GID, SECOND_GID, AGENT_SKILL, USE_CHK, AGENT_LEVEL1) VALUES " +
			"('00', 't13as1', 'Assign One', 'A1', 'P1100', 'S1110', '000', 'Y', '1'), ('00', 't13as2', 'Assign Two', 'A1', 'P1100', 'S1110', '000', 'Y', '1')");

		string page = site.Send("Conductor/AssignBySplit.aspx", null);
		Assert.Contains("<tr id=\"t13as1\">", page);
		Assert.Matches("<tr id=\"t13as1\">\\s*<td><input type=\"checkbox\" /></td><td>t13as1</td><td title=\"ID: t13as1\">Assign One</td><td><select", page);

		// Save on the Outbound split: t13as1 as an extra split at priority 3, skill 5; t13as2 moved there (priority 1).
		string agents = E("t13as1;3;5;Assign One^t13as2;1;9;Assign Two");
		// Each entry is id;priority;skill;name, and entries are joined by '^'.
		string list = site.Ax("Conductor/axAssignBySplit.aspx", "tp=u&ds=A1&gp=P1100&sp=S1120&agents=" + agents);
		Assert.Contains("<td>t13as2</td><td title=\"ID: t13as2\">Assign Two</td><td>- Priority 1</td><td>- Skill 9</td>", list);
		Assert.Contains("<td>t13as1</td><td title=\"ID: t13as1\">Assign One</td><td>- Priority 3</td><td>- Skill 5</td>", list);
		Assert.Contains("{\"id\":\"t13as1\",\"priority\":\"3\",\"skill\":\"5\"", site.Ax("Conductor/axAssignBySplit.aspx", "tp=q&ds=A1&gp=P1100&sp=S1120"));

		// By agent: t13as1's two splits, then set to the Outbound split at priority 0 (lowest) only.
		list = site.Ax("Conductor/axAssignByAgent.aspx", "id=t13as1");
		Assert.Contains("<td>Inbound</td><td>- Priority 1</td>", list);
		Assert.Contains("<td>Outbound</td><td>- Priority 3</td><td>- Skill 5</td>", list);
		// Each split is area;primary;secondary;priority;skill. The list shows the Outbound
		// priority of 10 as "Priority 0", while tp=q below returns the stored 10.
		list = site.Ax("Conductor/axAssignByAgent.aspx", "tp=u&id=t13as1&name=Assign%20One&splits=" + E("A1;P1100;S1110;1;1^A1;P1100;S1120;10;9"));
		Assert.Contains("<td>Inbound</td><td>- Priority 1</td><td>- Skill 1</td>", list);
		Assert.Contains("<td>Outbound</td><td>- Priority 0</td><td>- Skill 9</td>", list);
		Assert.Contains("{\"id\":\"A1;P1100;S1120\",\"priority\":\"10\",\"skill\":\"9\"}", site.Ax("Conductor/axAssignByAgent.aspx", "tp=q&id=t13as1"));
	}

	[Fact]
	public void LevelNames_SaveShowsInTheLevelList_AndANewCodeIsAdded()
	{
		// Level 5 of type 0 must already exist (NotNull checks this). Its name and remark are read
		// first so the UPDATE registered next can put both back.
		object oldName = db.Scalar("SELECT LEVEL_NAME FROM SMC_AGENT_LEVEL WHERE LEVEL_TYPE = '0' AND LEVEL_CODE = '5'");
		object oldRemark = db.Scalar("SELECT REMARK FROM SMC_AGENT_LEVEL WHERE LEVEL_TYPE = '0' AND LEVEL_CODE = '5'");
		Assert.NotNull(oldName);
		db.Later("UPDATE SMC_AGENT_LEVEL SET LEVEL_NAME = @p0, REMARK = @p1 WHERE LEVEL_TYPE = '0' AND LEVEL_CODE = '5'", oldName, oldRemark);
		// Admin level 8 is created by this case, so it is deleted rather than restored.
		db.Later("DELETE FROM SMC_AGENT_LEVEL WHERE LEVEL_TYPE = '1' AND LEVEL_CODE = '8'");

		// Without tp the call only reads, so the answer must match the values just taken from the
		// table.
		Assert.Equal("{\"id\": \"5\",\"name\": \"" + oldName + "\",\"desc\": \"" + oldRemark + "\"}", site.Ax("Conductor/axLevels.aspx", "ltp=0&lid=5"));
		Assert.Equal("{\"id\": \"5\",\"name\": \"Middle T13\",\"desc\": \"mid\"}", site.Ax("Conductor/axLevels.aspx", "tp=u&ltp=0&lid=5&name=Middle%20T13&desc=mid"));
		string page = site.Send("Conductor/CodeInfo_AgtLevel.aspx", null);
		Assert.Contains("<a href=\"?ltp=0&lid=5\">Skill Level 5</a> - <span class=\"lvlname\">Middle T13</span>", page);
		Assert.Contains("<td>Name</td><td><input type=\"text\" maxlength=\"50\" name=\"tb_name\" id=\"tb_name\" />", page);

		// An update of a code that has no row adds it, here with an empty description.
		Assert.Equal("{\"id\": \"8\",\"name\": \"Eight\",\"desc\": \"\"}", site.Ax("Conductor/axLevels.aspx", "tp=u&ltp=1&lid=8&name=Eight&desc="));
		Assert.Contains("<a href=\"?ltp=1&lid=8\" class=\"lbDivision\">Admin Level 8</a> - <span class=\"lvlname\">Eight</span>", site.Send("Conductor/CodeInfo_Level.aspx", null));
	}

	[Fact]
	public void SecurityLevels_AFlagSetShowsInTheTable_AndAMalformedCellIsRefused()
	{
		// The function row is inserted, and deleted afterwards, only when it is absent. Otherwise
		// only its LEVEL_007 column is put back. The count is compared as text because Scalar
		// returns an object.
		if (db.Scalar("SELECT COUNT(*) FROM SMC_AGENT_SECULEVEL WHERE FUNC_CODE = '004'").ToString() == "0")
		{
			db.Later("DELETE FROM SMC_AGENT_SECULEVEL WHERE FUNC_CODE = '004'");
			db.Exec("INSERT INTO SMC_AGENT_SECULEVEL (FUNC_CODE, FUNC_DESC) VALUES ('004', 'Wrap-up Auto End')");
		}
		object old = db.Scalar("SELECT LEVEL_007 FROM SMC_AGENT_SECULEVEL WHERE FUNC_CODE = '004'");
		db.Later("UPDATE SMC_AGENT_SECULEVEL SET LEVEL_007 = @p0 WHERE FUNC_CODE = '004'", old);

		// The cell id is function code and level joined by '_': "004_7" reaches LEVEL_007. cmd=E
		// answers Y and cmd=D answers N, and the table page reflects each.
		Assert.Equal("{\"result\":\"Y\"}", site.Ax("Conductor/axConEnv_SecuLevel.aspx", "lvl=004_7&cmd=E"));
		string page = site.Send("Conductor/ConEnv_SecuLevel.aspx", null);
		Assert.Contains("<td align=\"left\" style=\"padding-left: 4px\">Wrap-up Auto End</td>", page);
		Assert.Contains("<a href=\"#pnPop\" id=\"004_7\">Y</a>", page);
		Assert.Equal("{\"result\":\"N\"}", site.Ax("Conductor/axConEnv_SecuLevel.aspx", "lvl=004_7&cmd=D"));
		Assert.Contains("<a href=\"#pnPop\" id=\"004_7\">N</a>", site.Send("Conductor/ConEnv_SecuLevel.aspx", null));

		// A malformed id is refused in two ways: with no '_' at all, or with a trailing quote
		// (%27). Level 12 gives "Error" instead.
		Assert.Equal("{\"result\":\"WRONG_PARAM\"}", site.Ax("Conductor/axConEnv_SecuLevel.aspx", "lvl=0047&cmd=E"));
		Assert.Equal("{\"result\":\"WRONG_PARAM\"}", site.Ax("Conductor/axConEnv_SecuLevel.aspx", "lvl=004_7%27&cmd=E"));
		Assert.Equal("{\"result\":\"Error\"}", site.Ax("Conductor/axConEnv_SecuLevel.aspx", "lvl=004_12&cmd=E"));
	}

	[Fact]
	public void MenuRights_AFlagSavedToConMenuShowsForThatLevel_AndALevelBelowOneIsRefused()
	{
		// SaveXmlFile writes this file on disk, so its exact bytes are kept and written back in
		// the finally block.
		string menuFile = Path.Combine(SiteSession.RepoDir(), "013_WFM70/src/Conductor/ConMenu.xml");
		byte[] original = File.ReadAllBytes(menuFile);
		try
		{
			// The level attribute holds one flag per admin level, separated by ';'. The page below
			// shows the box checked for the level it starts on.
			Assert.Contains("<item id=\"supervisor\" level=\"1;1;0;0;0\">", Encoding.UTF8.GetString(original));
			string page = site.Send("Conductor/CondEnv_Power.aspx", null);
			Assert.Contains("<input id=\"supervisor\" type=\"checkbox\" checked=\"checked\" onclick=\"goAct(this);\" />", page);

			// fpath is the level: fpath=3 sets the third flag, so "1;1;0;0;0" becomes "1;1;1;0;0".
			// fpath=0 is refused, and the check after the refusal shows it left the file
			// unchanged.
			Assert.Equal("OK", site.Send("Lib/SaveXmlFile.aspx", "ws=ajax&mode=CO&fpath=3&xpath=supervisor&value=1"));
			Assert.Equal("Level is out of bounds [1~4]", site.Send("Lib/SaveXmlFile.aspx", "ws=ajax&mode=CO&fpath=0&xpath=supervisor&value=1"));
			Assert.Contains("<item id=\"supervisor\" level=\"1;1;1;0;0\">", File.ReadAllText(menuFile));

			// Choosing level 3 in the page (a postback of ddl_AdmLevel) shows the box checked there.
			page = site.Send("Conductor/CondEnv_Power.aspx", SiteSession.Hidden(page) + "__EVENTTARGET=ddl_AdmLevel&ddl_AdmLevel=3");
			// The postback reuses the previous page's hidden fields, which ASP.NET needs to accept
			// the event.
			Assert.Contains("<option selected=\"selected\" value=\"3\">3</option>", page);
			Assert.Contains("<input id=\"supervisor\" type=\"checkbox\" checked=\"checked\" onclick=\"goAct(this);\" />", page);
			// At level 3 the supervisor item is now checked, while pgid's flag for that level is
			// unset.
			Assert.Contains("<input id=\"pgid\" type=\"checkbox\" onclick=\"goAct(this);\" />", page);
		}
		finally
		{
			File.WriteAllBytes(menuFile, original);
		}
	}
}
