using System;
using System.IO;
using System.Text;
using Xunit;

// The supervisor web site (013_WFM70) as .ci/services.d/30-site.sh serves it (nginx and
// mono-fastcgi-server4 on loopback), before anyone logs in: forms authentication in front of the
// Conductor pages, and ErrLogModule in front of every unhandled error.
public class WebSiteTests
{
	[Fact]
	public void ConductorPage_WithoutLogin_GoesToTheLoginPage_WhichHandsOnToSessionOut()
	{
		SiteSession b = new SiteSession();
		b.Get("Conductor/Main.aspx");
		Assert.Equal(302, b.Status);
		Assert.StartsWith("/Default.aspx?ReturnUrl=", b.Location);

		// The login page, asked with a ReturnUrl, sends the browser to the session-out page
		// instead of looping through the login.
		b.Get(b.Location.TrimStart('/'));
		Assert.Equal(302, b.Status);
		Assert.EndsWith("/Lib/SessionOut.htm", b.Location);
		string page = b.Get("Lib/SessionOut.htm");
		Assert.Equal(200, b.Status);
		Assert.Contains("../Default.aspx", page);
	}

	// Menu rights are saved by Lib/SaveXmlFile, which rewrites ConMenu.xml: it takes no request without a login.
	[Fact]
	public void MenuRightsSave_WithoutLogin_GoesToTheLoginPage_AndTheMenuFileStays()
	{
		string menuFile = Path.Combine(SiteSession.RepoDir(), "013_WFM70/src/Conductor/ConMenu.xml");
		byte[] original = File.ReadAllBytes(menuFile);
		try
		{
			SiteSession b = new SiteSession();
			b.Request("Lib/SaveXmlFile.aspx", "ws=ajax&mode=CO&fpath=1&xpath=supervisor&value=0");
			Assert.Equal(302, b.Status);
			Assert.StartsWith("/Default.aspx?ReturnUrl=", b.Location);
			Assert.Equal(original, File.ReadAllBytes(menuFile));
		}
		finally { File.WriteAllBytes(menuFile, original); }
	}

	[Fact]
	public void UnhandledError_IsLogged_AndLandsOnErrorPage_OrAnswersAjaxWithItsAddress()
	{
		string logFile = Path.Combine(SiteSession.RepoDir(), "013_WFM70/src/Log", "Supervisor_" + DateTime.Today.ToString("yyyyMMdd") + ".log");
		long before = File.Exists(logFile) ? new FileInfo(logFile).Length : 0;

		// The chart image handler takes its key as the bare query string; with none it throws.
		SiteSession b = new SiteSession();
		string page = b.Get("Lib/OWC_Handler.ashx");
		Assert.Equal(200, b.Status);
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

		// An AJAX request (ws=ajax) gets the error page's address as script instead.
		page = b.Request("Lib/OWC_Handler.ashx", "ws=ajax");
		Assert.Equal("location.href = '../Lib/ErrorPage.aspx'", page);
	}
}
