using System;
using System.IO;
using System.Net;
using System.Text;
using Xunit;

// The supervisor web site (013_WFM70) as .ci/services.d/30-site.sh serves it (nginx and
// mono-fastcgi-server4 on loopback), before anyone logs in: forms authentication in front of the
// Conductor pages, and ErrLogModule in front of every unhandled error.
public class WebSiteTests
{
	const string SiteUrl = "http://127.0.0.1:8080/";

	// One request, redirects not followed; returns the body, with the status and Location.
	static string Get(string path, bool withLanguage, out int status, out string location)
	{
		HttpWebRequest req = (HttpWebRequest)WebRequest.Create(SiteUrl + path);
		req.AllowAutoRedirect = false;
		if (withLanguage)
			req.Headers["Accept-Language"] = "en-US,en;q=0.9";
		HttpWebResponse res;
		try { res = (HttpWebResponse)req.GetResponse(); }
		catch (WebException ex) when (ex.Response != null) { res = (HttpWebResponse)ex.Response; }
		using (res)
		using (StreamReader r = new StreamReader(res.GetResponseStream()))
		{
			status = (int)res.StatusCode;
			location = res.Headers["Location"];
			return r.ReadToEnd();
		}
	}

	[Fact]
	public void ConductorPage_WithoutLogin_GoesToTheLoginPage_WhichHandsOnToSessionOut()
	{
		int status;
		string location;
		Get("Conductor/Main.aspx", true, out status, out location);
		Assert.Equal(302, status);
		Assert.StartsWith("/Default.aspx?ReturnUrl=", location);

		// The login page, asked with a ReturnUrl, sends the browser to the session-out page
		// instead of looping through the login.
		Get(location.TrimStart('/'), true, out status, out location);
		Assert.Equal(302, status);
		Assert.EndsWith("/Lib/SessionOut.htm", location);
		string page = Get("Lib/SessionOut.htm", true, out status, out location);
		Assert.Equal(200, status);
		Assert.Contains("../Default.aspx", page);
	}

	[Fact]
	public void UnhandledError_IsLogged_AndLandsOnErrorPage_OrAnswersAjaxWithItsAddress()
	{
		string logFile = Path.Combine(RepoDir(), "013_WFM70/src/Log", "Supervisor_" + DateTime.Today.ToString("yyyyMMdd") + ".log");
		long before = File.Exists(logFile) ? new FileInfo(logFile).Length : 0;

		// The chart image handler takes its key as the bare query string; with none it throws.
		int status;
		string location;
		string page = Get("Lib/OWC_Handler.ashx", true, out status, out location);
		Assert.Equal(200, status);
		Assert.Contains("<title>Error</title>", page);
		Assert.Contains("<span id=\"sp_page\">/Lib/OWC_Handler.ashx</span>", page);

		string added;
		using (FileStream fs = new FileStream(logFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
		{
			fs.Seek(before, SeekOrigin.Begin);
			added = new StreamReader(fs, Encoding.Default).ReadToEnd();
		}
		Assert.Contains("/Lib/OWC_Handler.ashx", added);
		Assert.Contains("OWC_Handler.ProcessRequest", added);

		// An AJAX request (ws=ajax) gets the error page's address as script instead; the login
		// page throws when the browser names no language.
		page = Get("Default.aspx?ws=ajax", false, out status, out location);
		Assert.Equal("location.href = '../Lib/ErrorPage.aspx'", page);
	}

	static string RepoDir()
	{
		string dir = AppDomain.CurrentDomain.BaseDirectory;
		while (!File.Exists(Path.Combine(dir, "ixneVex.sln")))
			dir = Path.GetDirectoryName(dir.TrimEnd('/'));
		return dir;
	}
}
