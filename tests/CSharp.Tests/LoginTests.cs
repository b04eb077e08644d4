using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text.RegularExpressions;
using System.Web;
using System.Xml;
using WFM70.Lib;
using Xunit;

// The supervisor login of the web site (013_WFM70 Default.aspx), driven over HTTP on loopback as a
// browser would, against the site, the CTI server stand-in and the database stand-in that
// .ci/services.d starts. The rows a case needs (licence, extra supervisors) are inserted here and
// deleted afterwards.
public class LoginTests : IDisposable
{
	const string SeedId = "admin";
	const string SeedPassword = "admin";
	const string LicenceMessage = "Cannot connect to the Supervisor more than the licensed number of connections.";

	readonly SiteDatabase db = new SiteDatabase();
	readonly StringManager messages = new StringManager(new CultureInfo("en"));

	public void Dispose()
	{
		db.Dispose();
	}

	static string ErrorText(string page)
	{
		return HttpUtility.HtmlDecode(Regex.Match(page, "<span[^>]*id=\"lb_ErrMsg\"[^>]*>(.*?)</span>", RegexOptions.Singleline).Groups[1].Value);
	}

	[Fact]
	public void Login_RefusesBadPasswordUnknownIdLevelAboveFourAndMissingLicence()
	{
		db.OnlyLicence(null, null);
		db.AddSupervisor("t12lvl5", "pw5", 5, "01");
		db.AddSupervisor("t12nolic", "pw1", 1, "01");
		SiteSession b = new SiteSession();

		Assert.Equal(messages.GetStringRes("Msg_InvalidIDorPW"), ErrorText(b.Login(SeedId, SeedPassword + "x")));
		Assert.Null(b.Location);
		Assert.Equal(messages.GetStringRes("Msg_InvalidIDorPW"), ErrorText(b.Login("t12nobody", "pw")));
		Assert.Equal(messages.GetStringRes("Msg_NoAuthority"), ErrorText(b.Login("t12lvl5", "pw5")));
		Assert.Equal(LicenceMessage, ErrorText(b.Login("t12nolic", "pw1")));
		Assert.Null(b.Location);
	}

	[Fact]
	public void Login_WithLicence_ReachesMainWithTheLevelsMenu_AndASecondLoginReplacesTheFirst()
	{
		db.OnlyLicence(1000, "0");
		// A new id each run: the site's pool keeps the entries of earlier runs' sessions.
		string id = "t12s" + DateTime.Now.ToString("MMddHHmmss");
		db.AddSupervisor(id, "pw3", 3, "01");

		// The first browser names no language: the site takes its default.
		SiteSession first = new SiteSession { Language = null };
		first.Login(id, "pw3");
		Assert.Equal("/Conductor/Main.aspx", new Uri(new Uri(SiteSession.SiteUrl), first.Location).AbsolutePath);
		first.Get("Conductor/Main.aspx");
		Assert.Null(first.Location);

		// The left menu lists the entries of ConMenu.xml whose level mask has a 1 at level 3.
		string menu = first.Get("Conductor/LeftMenu.aspx");
		List<string> expected = new List<string>();
		XmlDocument xml = new XmlDocument();
		xml.Load(Path.Combine(SiteSession.RepoDir(), "013_WFM70/src/Conductor/ConMenu.xml"));
		foreach (XmlNode item in xml.SelectNodes("//menu/item"))
		{
			string menuId = item.Attributes["id"].Value;
			if (item.Attributes["level"].Value.Split(';')[2] == "1" && menuId != "blending"
				&& menuId != "server" && menuId != "ivr" && menuId != "ivr_routing" && menuId != "callback")
				expected.Add(item.SelectSingleNode("url").InnerText);
		}
		List<string> listed = new List<string>();
		foreach (Match m in Regex.Matches(menu, "<li><a href=\"([^\"]*)\" target=\"contents\""))
			listed.Add(HttpUtility.HtmlDecode(m.Groups[1].Value));
		Assert.NotEmpty(expected);
		Assert.Equal(expected, listed);

		// Logging in again from another browser replaces the first session (the user key holds the
		// login time to the second).
		System.Threading.Thread.Sleep(1100);
		SiteSession second = new SiteSession();
		second.Login(id, "pw3");
		Assert.EndsWith("Conductor/Main.aspx", second.Location);
		second.Get("Conductor/LeftMenu.aspx");
		Assert.Null(second.Location);
		first.Get("Conductor/LeftMenu.aspx");
		Assert.Contains("Lib/SessionOut.htm?rs=kf", first.Location);
	}
}
