using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Web;
using System.Xml;
using WFM70;
using WFM70.Lib;
using Xunit;

// The supervisor login of the web site (013_WFM70 Default.aspx), driven over HTTP on loopback as a
// browser would, against the site, the CTI server stand-in and the database stand-in that
// .ci/services.d starts. The rows a case needs (licence, extra supervisors) are inserted here and
// deleted afterwards.
public class LoginTests : IDisposable
{
	const string SiteUrl = "http://127.0.0.1:8080/";
	const string SeedId = "admin";
	const string SeedPassword = "admin";
	const string LicenceMessage = "Cannot connect to the Supervisor more than the licensed number of connections.";

	readonly string conn;
	readonly List<Action> cleanup = new List<Action>();
	readonly StringManager messages = new StringManager(new CultureInfo("en"));

	public LoginTests()
	{
		// The connection string as Default.aspx builds it from the CTI server's DBS reply.
		S_PACKET dbs = new S_PACKET("DBS", "1", "00000", "S", "00000", "");
		dbs.Data = "";
		string reply = SockLib.SendAndGet(dbs.PacketStream, "127.0.0.1", 2555);
		Assert.True(reply != null && reply.Length > 113, "no DBS reply from the CTI server stand-in");
		string inst = reply.Substring(94, 20).Trim();
		conn = string.Format("server={0}{1}; database=ACDDB; User ID=acdUser0; Password=<db-password>;",
			reply.Substring(74, 20).Trim(), inst.Length == 0 ? "" : "\\" + inst);
	}

	public void Dispose()
	{
		cleanup.Reverse();
		foreach (Action undo in cleanup)
			undo();
	}

	void Exec(string sql, params object[] args)
	{
		using (SqlConnection c = new SqlConnection(conn))
		using (SqlCommand cmd = new SqlCommand(sql, c))
		{
			for (int i = 0; i < args.Length; i++)
				cmd.Parameters.AddWithValue("@p" + i, args[i]);
			c.Open();
			cmd.ExecuteNonQuery();
		}
	}

	void AddSupervisor(string id, string password, int level)
	{
		cleanup.Add(() => Exec("DELETE FROM SMC_AGENT_INFO WHERE AGENT_ID = @p0", id));
		Exec("DELETE FROM SMC_AGENT_INFO WHERE AGENT_ID = @p0", id);
		Exec("INSERT INTO SMC_AGENT_INFO (CENTER_ID, AGENT_ID, AGENT_NAME, PASSWORD, AGENT_LEVEL, AGENT_SKILL, USE_CHK, AREA_CODE) " +
			"VALUES ('00', @p0, @p0, @p1, @p2, '999', 'Y', '01')", id, new MyBase64Code().Base64Encode(password), level.ToString());
	}

	// Leaves only the given licence row (none for null) in SMC_LICENSE_INFO; the rows found are put back afterwards.
	void SetLicence(int? supervisors, string ivrType)
	{
		List<object[]> saved = new List<object[]>();
		using (SqlConnection c = new SqlConnection(conn))
		using (SqlCommand cmd = new SqlCommand("SELECT SUPERVISOR_COUNT, REPORTING_COUNT, IVR_TYPE FROM SMC_LICENSE_INFO", c))
		{
			c.Open();
			using (SqlDataReader r = cmd.ExecuteReader())
				while (r.Read())
					saved.Add(new object[] { r[0], r[1], r[2] });
		}
		cleanup.Add(() =>
		{
			Exec("DELETE FROM SMC_LICENSE_INFO");
			foreach (object[] row in saved)
				Exec("INSERT INTO SMC_LICENSE_INFO (SUPERVISOR_COUNT, REPORTING_COUNT, IVR_TYPE) VALUES (@p0, @p1, @p2)", row);
		});
		Exec("DELETE FROM SMC_LICENSE_INFO");
		if (supervisors != null)
			Exec("INSERT INTO SMC_LICENSE_INFO (SUPERVISOR_COUNT, REPORTING_COUNT, IVR_TYPE) VALUES (@p0, @p1, @p2)", supervisors.Value, 0, ivrType);
	}

	// A browser session: cookies kept, redirects seen.
	class Browser
	{
		readonly CookieContainer cookies = new CookieContainer();
		public string Location;

		public string Get(string path) { return Send(path, null); }

		public string Send(string path, string form)
		{
			HttpWebRequest req = (HttpWebRequest)WebRequest.Create(SiteUrl + path);
			req.CookieContainer = cookies;
			req.AllowAutoRedirect = false;
			req.Headers["Accept-Language"] = "en-US,en;q=0.9";
			if (form != null)
			{
				byte[] body = Encoding.ASCII.GetBytes(form);
				req.Method = "POST";
				req.ContentType = "application/x-www-form-urlencoded";
				using (Stream s = req.GetRequestStream())
					s.Write(body, 0, body.Length);
			}
			HttpWebResponse res;
			try { res = (HttpWebResponse)req.GetResponse(); }
			catch (WebException ex) when (ex.Response != null) { res = (HttpWebResponse)ex.Response; }
			using (res)
			using (StreamReader r = new StreamReader(res.GetResponseStream()))
			{
				Location = res.Headers["Location"];
				string text = r.ReadToEnd();
				Assert.True((int)res.StatusCode < 500, path + ": " + (int)res.StatusCode + " " + text);
				return text;
			}
		}

		// Fills the login form of Default.aspx and clicks the login button; returns the answer page.
		public string Login(string id, string password)
		{
			string page = Get("Default.aspx");
			StringBuilder form = new StringBuilder();
			foreach (Match m in Regex.Matches(page, "<input[^>]*type=\"hidden\"[^>]*>"))
			{
				string name = Regex.Match(m.Value, "name=\"([^\"]*)\"").Groups[1].Value;
				string value = Regex.Match(m.Value, "value=\"([^\"]*)\"").Groups[1].Value;
				form.Append(HttpUtility.UrlEncode(name)).Append('=').Append(HttpUtility.UrlEncode(HttpUtility.HtmlDecode(value))).Append('&');
			}
			form.Append("Edt_ID=").Append(HttpUtility.UrlEncode(id)).Append("&Edt_Pwd=").Append(HttpUtility.UrlEncode(password));
			form.Append("&Btn_LoginOK.x=5&Btn_LoginOK.y=5");
			Location = null;
			return Send("Default.aspx", form.ToString());
		}
	}

	static string ErrorText(string page)
	{
		return HttpUtility.HtmlDecode(Regex.Match(page, "<span[^>]*id=\"lb_ErrMsg\"[^>]*>(.*?)</span>", RegexOptions.Singleline).Groups[1].Value);
	}

	[Fact]
	public void Login_RefusesBadPasswordUnknownIdLevelAboveFourAndMissingLicence()
	{
		SetLicence(null, null);
		AddSupervisor("t12lvl5", "pw5", 5);
		AddSupervisor("t12nolic", "pw1", 1);
		Browser b = new Browser();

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
		SetLicence(1000, "0");
		// A new id each run: the site's pool keeps the entries of earlier runs' sessions.
		string id = "t12s" + DateTime.Now.ToString("MMddHHmmss");
		AddSupervisor(id, "pw3", 3);

		Browser first = new Browser();
		first.Login(id, "pw3");
		Assert.Equal("/Conductor/Main.aspx", new Uri(new Uri(SiteUrl), first.Location).AbsolutePath);
		first.Get("Conductor/Main.aspx");
		Assert.Null(first.Location);

		// The left menu lists the entries of ConMenu.xml whose level mask has a 1 at level 3.
		string menu = first.Get("Conductor/LeftMenu.aspx");
		List<string> expected = new List<string>();
		XmlDocument xml = new XmlDocument();
		xml.Load(Path.Combine(RepoDir(), "013_WFM70/src/Conductor/ConMenu.xml"));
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
		Browser second = new Browser();
		second.Login(id, "pw3");
		Assert.EndsWith("Conductor/Main.aspx", second.Location);
		second.Get("Conductor/LeftMenu.aspx");
		Assert.Null(second.Location);
		first.Get("Conductor/LeftMenu.aspx");
		Assert.Contains("Lib/SessionOut.htm?rs=kf", first.Location);
	}

	static string RepoDir()
	{
		string dir = AppDomain.CurrentDomain.BaseDirectory;
		while (!File.Exists(Path.Combine(dir, "ixneVex.sln")))
			dir = Path.GetDirectoryName(dir.TrimEnd('/'));
		return dir;
	}
}
