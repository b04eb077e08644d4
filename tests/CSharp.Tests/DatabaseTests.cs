using System;
using System.Data.SqlClient;
using System.IO;
using System.Web;
using System.Web.Hosting;
using WFM70.Lib;
using Xunit;

// The web site's database error path (013_WFM70 Lib/WfmDbHelper) against the SQL Server stand-in
// that .ci/services.d/10-database.sh starts, in the test database ACDTEST (the schema of
// 013_WFM70/Database without the first-start rows). The site's code runs inside an HttpContext of
// the site folder, as an AJAX request (ws=ajax) of Conductor/axTest.aspx.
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
	}

	public void Dispose()
	{
		HttpContext.Current = null;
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
