using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Web;
using WFM70;
using WFM70.Lib;
using Xunit;

// What the web-site tests share: a browser session on the supervisor site (013_WFM70) that
// .ci/services.d/30-site.sh serves on loopback, the repository's folder and the CTI server stand-in's log.
public class SiteSession
{
	public const string SiteUrl = "http://127.0.0.1:8080/";

	readonly CookieContainer cookies = new CookieContainer();
	public string Language = "en-US,en;q=0.9";
	public int Status;
	public string Location, ContentType, Disposition;

	// A session logged in through Default.aspx, which sends it on to the main page.
	public static SiteSession LoggedIn(string id, string password)
	{
		SiteSession s = new SiteSession();
		s.Login(id, password);
		Assert.EndsWith("Conductor/Main.aspx", s.Location);
		return s;
	}

	// One request (a POST of form when given), redirects not followed; the body's bytes. A server error fails
	// the test, and so does any answer but 200 when only200.
	byte[] Exchange(string path, string form, bool only200)
	{
		HttpWebRequest req = (HttpWebRequest)WebRequest.Create(SiteUrl + path);
		req.CookieContainer = cookies;
		req.AllowAutoRedirect = false;
		if (Language != null)
			req.Headers["Accept-Language"] = Language;
		if (form != null)
		{
			byte[] body = Encoding.UTF8.GetBytes(form);
			req.Method = "POST";
			req.ContentType = "application/x-www-form-urlencoded";
			using (Stream s = req.GetRequestStream())
				s.Write(body, 0, body.Length);
		}
		HttpWebResponse res;
		try { res = (HttpWebResponse)req.GetResponse(); }
		catch (WebException ex) when (ex.Response != null) { res = (HttpWebResponse)ex.Response; }
		using (res)
		using (MemoryStream ms = new MemoryStream())
		{
			res.GetResponseStream().CopyTo(ms);
			Status = (int)res.StatusCode;
			Location = res.Headers["Location"];
			ContentType = res.ContentType;
			Disposition = res.Headers["content-disposition"];
			Assert.True(only200 ? Status == 200 : Status < 500, path + ": " + Status + " " + Location + " " + Text(ms.ToArray()));
			return ms.ToArray();
		}
	}

	static string Text(byte[] body) { return new StreamReader(new MemoryStream(body)).ReadToEnd(); }

	// Any answer but a server error, as text (Status and Location tell where it sends the browser).
	public string Request(string path, string form) { return Text(Exchange(path, form, false)); }

	public string Get(string path) { return Request(path, null); }

	// A page that answers 200: its bytes, or its text.
	public byte[] Fetch(string path, string form) { return Exchange(path, form, true); }

	public string Send(string path, string form) { return Text(Fetch(path, form)); }

	// A call of a page script to an ax page (Common.js axRequest): a POST with ws=ajax.
	public string Ax(string page, string parameters)
	{
		string text = Send(page, "ws=ajax&" + parameters);
		Assert.DoesNotContain("location.href", text);
		return text;
	}

	// Fills the login form of Default.aspx and clicks the login button; returns the answer page.
	public string Login(string id, string password)
	{
		string form = Hidden(Get("Default.aspx")) + "Edt_ID=" + HttpUtility.UrlEncode(id) + "&Edt_Pwd=" + HttpUtility.UrlEncode(password)
			+ "&Btn_LoginOK.x=5&Btn_LoginOK.y=5";
		return Request("Default.aspx", form);
	}

	// The page's hidden fields (__VIEWSTATE and the like), urlencoded, each followed by '&'.
	public static string Hidden(string page)
	{
		StringBuilder form = new StringBuilder();
		foreach (Match m in Regex.Matches(page, "<input[^>]*type=\"hidden\"[^>]*>"))
		{
			string name = Regex.Match(m.Value, "name=\"([^\"]*)\"").Groups[1].Value;
			string value = Regex.Match(m.Value, "value=\"([^\"]*)\"").Groups[1].Value;
			form.Append(HttpUtility.UrlEncode(name)).Append('=').Append(HttpUtility.UrlEncode(HttpUtility.HtmlDecode(value))).Append('&');
		}
		return form.ToString();
	}

	public static string RepoDir()
	{
		string dir = AppDomain.CurrentDomain.BaseDirectory;
		while (!File.Exists(Path.Combine(dir, "ixneVex.sln")))
			dir = Path.GetDirectoryName(dir.TrimEnd('/'));
		return dir;
	}

	// The CTI server stand-in's log (one line per packet), from the given length on, once it holds what
	// is looked for (the stand-in writes a line when the site's connection closes).
	static string CtiLog() { return Path.Combine(RepoDir(), "stubs/CtiServer/CtiServer.log"); }

	public static long CtiLogLength() { return File.Exists(CtiLog()) ? new FileInfo(CtiLog()).Length : 0; }

	public static string CtiLogSince(long from, string lookFor)
	{
		string added = "";
		for (int i = 0; i < 50 && !added.Contains(lookFor); i++)
		{
			if (i > 0) Thread.Sleep(100);
			using (FileStream fs = new FileStream(CtiLog(), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
			{
				fs.Seek(from, SeekOrigin.Begin);
				added = new StreamReader(fs).ReadToEnd();
			}
		}
		return added;
	}
}

// The site's database as Default.aspx finds it (the server the CTI server stand-in names in its DBS reply),
// and what a test changes there, put back when it ends (the last change first).
public class SiteDatabase : IDisposable
{
	public readonly string Conn;
	readonly List<string> cleanup = new List<string>();
	readonly List<object[]> cleanupArgs = new List<object[]>();

	public SiteDatabase()
	{
		// The connection string as Default.aspx builds it from the CTI server's DBS reply.
		S_PACKET dbs = new S_PACKET("DBS", "1", "00000", "S", "00000", "");
		dbs.Data = "";
		string reply = SockLib.SendAndGet(dbs.PacketStream, "127.0.0.1", 2555);
		Assert.True(reply != null && reply.Length > 113, "no DBS reply from the CTI server stand-in");
		string inst = reply.Substring(94, 20).Trim();
		Conn = string.Format("server={0}{1}; database=ACDDB; User ID=acdUser0; Password=<db-password>;",
			reply.Substring(74, 20).Trim(), inst.Length == 0 ? "" : "\\" + inst);
	}

	public void Dispose()
	{
		for (int i = cleanup.Count - 1; i >= 0; i--)
			Exec(cleanup[i], cleanupArgs[i]);
		cleanup.Clear();
		cleanupArgs.Clear();
	}

	// A statement run when the test ends.
	public void Later(string sql, params object[] args)
	{
		cleanup.Add(sql);
		cleanupArgs.Add(args);
	}

	public void Exec(string sql, params object[] args)
	{
		using (SqlConnection c = new SqlConnection(Conn))
		using (SqlCommand cmd = Command(sql, c, args))
		{
			c.Open();
			cmd.ExecuteNonQuery();
		}
	}

	public object Scalar(string sql, params object[] args)
	{
		using (SqlConnection c = new SqlConnection(Conn))
		using (SqlCommand cmd = Command(sql, c, args))
		{
			c.Open();
			return cmd.ExecuteScalar();
		}
	}

	static SqlCommand Command(string sql, SqlConnection c, object[] args)
	{
		SqlCommand cmd = new SqlCommand(sql, c);
		for (int i = 0; i < args.Length; i++)
			cmd.Parameters.AddWithValue("@p" + i, args[i]);
		return cmd;
	}

	// The given columns of the rows the condition selects are put back as found when the test ends.
	public void RestoreLater(string table, string where, params string[] cols)
	{
		using (SqlConnection c = new SqlConnection(Conn))
		using (SqlCommand cmd = new SqlCommand("SELECT " + string.Join(", ", cols) + " FROM " + table + " WHERE " + where, c))
		{
			c.Open();
			using (SqlDataReader rd = cmd.ExecuteReader())
				while (rd.Read())
				{
					object[] values = new object[cols.Length];
					rd.GetValues(values);
					Later("UPDATE " + table + " SET " + string.Join(", ", cols.Select((col, i) => col + " = @p" + i)) + " WHERE " + where, values);
				}
		}
	}

	// The site reads the first licence row: leaves only the given one (none for null) while the test runs;
	// the rows found are put back afterwards.
	public void OnlyLicence(int? supervisors, string ivrType)
	{
		using (SqlConnection c = new SqlConnection(Conn))
		using (SqlCommand cmd = new SqlCommand("SELECT SUPERVISOR_COUNT, REPORTING_COUNT, IVR_TYPE FROM SMC_LICENSE_INFO", c))
		{
			c.Open();
			using (SqlDataReader rd = cmd.ExecuteReader())
				while (rd.Read())
					Later("INSERT INTO SMC_LICENSE_INFO (SUPERVISOR_COUNT, REPORTING_COUNT, IVR_TYPE) VALUES (@p0, @p1, @p2)", rd[0], rd[1], rd[2]);
		}
		Later("DELETE FROM SMC_LICENSE_INFO");
		Exec("DELETE FROM SMC_LICENSE_INFO");
		if (supervisors != null)
			Exec("INSERT INTO SMC_LICENSE_INFO (SUPERVISOR_COUNT, REPORTING_COUNT, IVR_TYPE) VALUES (@p0, 0, @p1)", supervisors.Value, ivrType);
	}

	// A supervisor of the test (named by its id when no name is given, with both delete rights), removed afterwards with its administrator log.
	public void AddSupervisor(string id, string password, int level, string area, string name = null)
	{
		Later("DELETE FROM SMC_AGENT_INFO WHERE AGENT_ID = @p0", id);
		Later("DELETE FROM SMC_ADMIN_LOG WHERE AGENT_ID = @p0", id);
		Exec("DELETE FROM SMC_AGENT_INFO WHERE AGENT_ID = @p0", id);
		Exec("INSERT INTO SMC_AGENT_INFO (CENTER_ID, AGENT_ID, AGENT_NAME, PASSWORD, AREA_CODE, AGENT_LEVEL, AGENT_SKILL, USE_CHK, AGENT_LEVEL1, AGENT_LEVEL2) " +
			"VALUES ('00', @p0, @p1, @p2, @p3, @p4, '999', 'Y', 'Y', 'Y')", id, name ?? id, new MyBase64Code().Base64Encode(password), area, level.ToString());
	}
}
