/*
 * Builds a throwaway precompiled site in a temp folder, starts it in an ASP.NET host with
 * ApplicationHost, and asks for one page through a Probe made inside that host; the page answers
 * "started" only when all four application keys hold values of the expected types.
 */
using System;
using System.IO;
using System.Web;
using System.Web.Hosting;
using Xunit;

/// <summary>
/// 004_ASP is a precompiled global.asax (App_global.asax.dll, class ASP.global_asax). A one-page
/// site that names it the way a precompiled site does (bin/App_global.asax.compiled for
/// /Global.asax, PrecompiledApp.config) runs its Application_Start in the ASP.NET host.
/// </summary>
public class GlobalAsaxTests
{
    /// <summary>
    /// Derives from MarshalByRefObject so CreateApplicationHost can return a proxy to an instance
    /// living in the site's domain, where Get then runs.
    /// </summary>
    public class Probe : MarshalByRefObject
    {
        public string Get(string page)
        {
            var w = new StringWriter();
            // The first request starts the application, so Application_Start runs before the page
            // renders into w.
            HttpRuntime.ProcessRequest(new SimpleWorkerRequest(page, "", w));
            return w.ToString();
        }
    }

    [Fact]
    public void ApplicationStart_SetsTheApplicationKeys()
    {
        string here = Path.GetDirectoryName(typeof(GlobalAsaxTests).Assembly.Location);
        // A fresh folder per run keeps runs from sharing files.
        string site = Path.Combine(Path.GetTempPath(), "asp004-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(Path.Combine(site, "bin"));
        // The host's domain loads Probe from the site's bin, so the test assembly must be copied
        // there too.
        foreach (var f in new[] { "App_global.asax.dll", "CSharp.Tests.dll" })
            File.Copy(Path.Combine(here, f), Path.Combine(site, "bin", f));
        File.WriteAllText(Path.Combine(site, "bin", "App_global.asax.compiled"),
            "<preserve resultType=\"8\" virtualPath=\"/Global.asax\" hash=\"0\" filehash=\"0\" flags=\"150000\" assembly=\"App_global.asax\" type=\"ASP.global_asax\" />");
        File.WriteAllText(Path.Combine(site, "PrecompiledApp.config"), "<precompiledApp version=\"2\" updatable=\"true\"/>");
        File.WriteAllText(Path.Combine(site, "check.aspx"),
            "<%@ Page Language=\"C#\" %><%= Application[\"LastLoggedUser\"] is string && Application[\"Logout\"] is string && Application[\"SessionRemoved\"] is bool && Application[\"ForciblyLoggedOut\"] is bool ? \"started\" : \"not started\" %>");

        var probe = (Probe)ApplicationHost.CreateApplicationHost(typeof(Probe), "/", site);

        Assert.Equal("started", probe.Get("check.aspx").Trim());
    }
}
