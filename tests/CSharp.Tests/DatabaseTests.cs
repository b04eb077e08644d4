using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Web;
using System.Web.Hosting;
using System.Web.UI;
using WFM70;
using WFM70.Lib;
using Xunit;

// The web site's database paths (013_WFM70 Lib/WfmDbHelper, GroupCach, CommLib) against the SQL
// Server stand-in that .ci/services.d/10-database.sh starts, in the test database ACDTEST (the
// schema of 013_WFM70/Database without the first-start rows). Each case writes only rows of its
// own centre 'T1' and removes them first. The site's code runs inside an HttpContext of the site
// folder, as an AJAX request (ws=ajax) of Conductor/axTest.aspx.
public class DatabaseTests : IDisposable
{
	const string Conn = "server=127.0.0.1,14330; database=ACDTEST; User ID=acdUser0; Password=<db-password>;";
	readonly StringWriter output = new StringWriter();

	public DatabaseTests()
	{
		// The application paths a hosted site has (HttpRuntime reads them from the domain).
		string site = Path.Combine(SiteSession.RepoDir(), "013_WFM70/src") + "/";
		AppDomain.CurrentDomain.SetData(".appVPath", "/");
		AppDomain.CurrentDomain.SetData(".appPath", site);
		HttpContext.Current = new HttpContext(new SiteRequest(site, output));
		foreach (string table in new[] { "SMC_AREA_CODE_INFO", "SMC_AGENT_GROUP_INFO", "SMC_AGENT_INFO", "SMC_AGENT_ACTUAL_MONI", "SMC_CALL_BACK" })
			WfmDbHelper.WfmExecuteNonQuery(Conn, "DELETE FROM " + table + " WHERE CENTER_ID = @center", new SqlParameter("@center", "T1"));
		WfmDbHelper.WfmExecuteNonQuery(Conn, "DELETE FROM SMC_ADMIN_LOG WHERE AGENT_ID = @id", new SqlParameter("@id", "t11adm"));
	}

	public void Dispose()
	{
		HttpContext.Current = null;
	}

	[Fact]
	public void GroupNames_ComeFromStringsJoinedInSql_ReadByName()
	{
		WfmDbHelper.WfmExecuteNonQuery(Conn, "INSERT INTO SMC_AREA_CODE_INFO (CENTER_ID, AREA_CODE, AREA_NAME) VALUES ('T1', 'A1', 'North')");
		WfmDbHelper.WfmExecuteNonQuery(Conn, "INSERT INTO SMC_AGENT_GROUP_INFO (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, GROUP_NAME, USE_CHK) " +
			"VALUES ('T1', 'A1', 'P1100', '*****', 'Sales', 'Y'), ('T1', 'A1', 'P1100', 'S1110', 'Inbound', 'Y')");

		Assert.Equal("North / Sales / Inbound", GroupCach.GetGroupNames(Conn, "T1", "A1;P1100;S1110"));
		Assert.Equal("", GroupCach.GetGroupNames(Conn, "T1", "A1;P1100;*****"));
	}

	[Fact]
	public void AdminLog_WrittenWithParameters_ReadsBackThroughIsnullAndConvert()
	{
		Page page = new Page();
		page.ProcessRequest(HttpContext.Current);
		WfmDbHelper.WriteAdmLog(page, Conn, "t11adm", "3", "it's changed");
		WfmDbHelper.WfmExecuteNonQuery(Conn, "INSERT INTO SMC_ADMIN_LOG (LOG_DT, AGENT_ID, IP_ADDR, LOG_FLAG, REMARK) VALUES (@dt, @id, NULL, @flag, N'older')",
			new SqlParameter("@dt", new DateTime(2024, 3, 5, 14, 7, 9)), new SqlParameter("@id", "t11adm"), new SqlParameter("@flag", "1"));

		// The list of axAdminLog: the date in the page's style (111) and 108, the flag as a word.
		DataSet ds = WfmDbHelper.WfmExecuteDataset(Conn,
			"SELECT CONVERT(VARCHAR(10), A.LOG_DT, 111)+' '+CONVERT(VARCHAR, A.LOG_DT, 8) LOG_DT, ISNULL(A.IP_ADDR, 'NONE') IP_ADDR, " +
			"CASE A.LOG_FLAG WHEN '1' THEN '[Add]' WHEN '3' THEN '[Update]' ELSE '[Other]' END +' '+A.REMARK DETAIL " +
			"FROM SMC_ADMIN_LOG A WHERE A.AGENT_ID = @id AND A.LOG_DT >= CONVERT(DATETIME, @sdt, 112) ORDER BY A.LOG_DT DESC",
			new SqlParameter("@id", "t11adm"), new SqlParameter("@sdt", "20240305"));

		DataTable t = ds.Tables[0];
		Assert.Equal(2, t.Rows.Count);
		Assert.Equal("[Update] it's changed", t.Rows[0]["DETAIL"]);
		Assert.Equal(page.Request.UserHostAddress, t.Rows[0]["IP_ADDR"]);
		Assert.StartsWith(DateTime.Today.ToString("yyyy/MM/dd "), (string)t.Rows[0]["LOG_DT"]);
		Assert.Equal("2024/03/05 14:07:09", t.Rows[1]["LOG_DT"]);
		Assert.Equal("NONE", t.Rows[1]["IP_ADDR"]);
		Assert.Equal("[Add] older", t.Rows[1]["DETAIL"]);
	}

	[Fact]
	public void TwoSelectBatch_IsReadWithNextResult()
	{
		WfmDbHelper.WfmExecuteNonQuery(Conn, "INSERT INTO SMC_AGENT_INFO (CENTER_ID, AGENT_ID, AGENT_NAME) VALUES ('T1', 'a1', 'Kim')");
		WfmDbHelper.WfmExecuteNonQuery(Conn, "INSERT INTO SMC_AGENT_ACTUAL_MONI (CENTER_ID, AGENT_ID, WORK_DT, IB_CALL_CNT1, LOGIN_TIME) " +
			"VALUES ('T1', 'a1', CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 126)), 3, 60), ('T1', 'a1', CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 126)), 4, NULL), " +
			"('T1', 'a1', GETDATE() - 1, 100, 100)");

		// GroupAgent_Result's batch: the agent's name, then today's totals.
		string sql = @"
SELECT AGENT_NAME FROM SMC_AGENT_INFO
WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}' ;

SELECT ISNULL(SUM(IB_CALL_CNT1), 0) CNT1, ISNULL(SUM(OB_CALL_CNT1), 0) OBCNT1, ISNULL(SUM(LOGIN_TIME), 0) LOGINTIME
FROM SMC_AGENT_ACTUAL_MONI 
WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}'
 AND WORK_DT = CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 126)) ";
		using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(Conn, string.Format(sql, "T1", "a1")))
		{
			Assert.True(dr.Read());
			Assert.Equal("Kim", dr["AGENT_NAME"]);
			Assert.True(dr.NextResult());
			Assert.True(dr.Read());
			Assert.Equal(7, dr["CNT1"]);
			Assert.Equal("0", dr["OBCNT1"].ToString());
			Assert.Equal(60, int.Parse(dr["LOGINTIME"].ToString()));
			Assert.False(dr.NextResult());
		}
	}

	[Fact]
	public void DeleteCallBackProc_DeletesTheTypeAndDaysAsked_AndCountsThem()
	{
		string insert = "INSERT INTO SMC_CALL_BACK (CENTER_ID, CALL_LOGID, CALL_TYPE, CALL_STATE, CALL_DT) VALUES ('T1', @id, @type, @state, @dt)";
		object[][] rows = {
			new object[] { "c1", "4", "1", new DateTime(2024, 3, 5, 23, 59, 0) },
			new object[] { "c2", "4", "0", new DateTime(2024, 3, 4, 0, 0, 0) },
			new object[] { "c3", "9", "1", new DateTime(2024, 3, 5, 10, 0, 0) },
			new object[] { "c4", "4", "1", new DateTime(2024, 3, 6, 0, 0, 0) } };
		foreach (object[] r in rows)
			WfmDbHelper.WfmExecuteNonQuery(Conn, insert, new SqlParameter("@id", r[0]), new SqlParameter("@type", r[1]),
				new SqlParameter("@state", r[2]), new SqlParameter("@dt", r[3]));

		// CallBack_Del: "CB" is mode 4, the days are yyyyMMdd, the state '1' only the completed ones.
		int n = WfmDbHelper.WfmExecuteStoredProc(Conn, "DeleteCallBack_Proc", new SqlParameter("@Mode", "4"),
			new SqlParameter("@SDate", "20240304"), new SqlParameter("@EDate", "20240305"), new SqlParameter("@State", "1"));
		Assert.Equal(1, n);
		n = WfmDbHelper.WfmExecuteStoredProc(Conn, "DeleteCallBack_Proc", new SqlParameter("@Mode", "4"),
			new SqlParameter("@SDate", "20240304"), new SqlParameter("@EDate", "20240305"), new SqlParameter("@State", "%"));
		Assert.Equal(1, n);

		DataSet left = WfmDbHelper.WfmExecuteDataset(Conn, "SELECT CALL_LOGID FROM SMC_CALL_BACK WHERE CENTER_ID = 'T1' ORDER BY CALL_LOGID");
		Assert.Equal(new[] { "c3", "c4" }, Array.ConvertAll(left.Tables[0].Select(), r => (string)r["CALL_LOGID"]));
	}

	[Fact]
	public void SqlError_BecomesMyDbException_WhichSendsTheAjaxCallerToDbError()
	{
		string logFile = Path.Combine(SiteSession.RepoDir(), "013_WFM70/src/Log", "Supervisor_" + DateTime.Today.ToString("yyyyMMdd") + ".log");
		long before = File.Exists(logFile) ? new FileInfo(logFile).Length : 0;

		MyDbException e = Assert.Throws<MyDbException>(() => WfmDbHelper.WfmExecuteReader(Conn, "SELECT AGENT_ID FROM SMC_NO_SUCH_TABLE"));

		SqlException sql = Assert.IsType<SqlException>(e.InnerException);
		Assert.Equal(208, sql.Number);
		HttpContext.Current.Response.Flush();
		Assert.Equal("location.href = '../Lib/DbError.aspx?svr=server=127.0.0.1,14330&num=208'", output.ToString());
		Assert.True(new FileInfo(logFile).Length > before);

		// That page, on the site .ci/services.d/30-site.sh serves, names the server and the error.
		string address = new Uri(new Uri("http://127.0.0.1:8080/Conductor/axTest.aspx"), output.ToString().Split('\'')[1]).ToString();
		string page = HttpUtility.HtmlDecode(new System.Net.WebClient().DownloadString(address));
		Assert.Contains("<span id=\"sqlPath\">127.0.0.1,14330</span>", page);
		Assert.Contains("Invalid object name 'ACDDB'. (208)", page);
	}

	// A request of the site outside a host: virtual paths map into the site folder.
	class SiteRequest : SimpleWorkerRequest
	{
		readonly string site;
		public SiteRequest(string site, TextWriter output) : base("/", site, "Conductor/axTest.aspx", "ws=ajax", output) { this.site = site; }
		public override string MapPath(string virtualPath) { return Path.Combine(site, virtualPath.TrimStart('/')); }
	}
}
