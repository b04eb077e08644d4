/*
 * Handles ASP.NET application lifecycle events: startup seeds shared login and logout flags with
 * empty or false values, shutdown clears application and session state, and the error and session
 * events do nothing.
 */
using System;
using System.Web;
using System.Web.SessionState;
namespace ASP
{
	public class global_asax : System.Web.HttpApplication
	{
		protected void Application_Start(object sender, System.EventArgs e)
		{
			// Application state is shared by every request and session, so these defaults hold
			// until the application ends.
			Application["LastLoggedUser"] = "";
			Application["Logout"] = "";
			Application["SessionRemoved"] = false;
			Application["ForciblyLoggedOut"] = false;
		}
		protected void Application_End(object sender, System.EventArgs e)
		{
			Application.Remove("UserName");
			Application.Remove("TimeStamp");
			Session.Remove("UserID");
			Session.Remove("TimeStamp");
			Session.Remove("UserSessionID");
			Application.Remove("SessionID");
			Session.RemoveAll();
			Application.RemoveAll();
			Session.Abandon();
		}
		protected void Application_Error(object sender, System.EventArgs e)
		{
		}
		protected void Session_Start(object sender, System.EventArgs e)
		{
		}
		protected void Session_End(object sender, System.EventArgs e)
		{
		}
	}
}
