/*
 * An HTTP module that handles unhandled application errors by logging the URL, message and stack
 * trace of the innermost exception through WfmLib.WriteToFile. It then clears the error and sends
 * the user to ErrorPage.aspx. Requests marked ws=ajax get a one-line script in place of a server
 * transfer.
 */
namespace WFM70.Lib
{
    using System;
    using System.Web;

	/// <summary>
	/// Summary description for ErrorLogModule.
	/// </summary>
	public class ErrLogModule : IHttpModule
	{
        public void Init(HttpApplication application) 
		{
			application.Error +=
                new EventHandler(this.App_Error); 
        } 
        public void App_Error(object sender, EventArgs args) 
		{
            HttpContext context = HttpContext.Current; 
			Exception exception = context.Server.GetLastError();

			// get the innermost exception
			for(; exception != null && exception.InnerException != null; exception = exception.InnerException)
			{}

			string strUrl = context.Request.Url.ToString();
			string ErrMsg = "";
			string ErrTrace = "";

			// With no last error, the message and trace stay empty but the URL is still logged.
			if (exception != null)
			{
				ErrMsg = exception.Message;
				ErrTrace = exception.StackTrace;
			}

			string strMessage = @"
URL : {0}
Error Message : {1}
StackTrace :
{2} ";
			
			strMessage = string.Format(strMessage, strUrl, ErrMsg, ErrTrace);

      WfmLib.WriteToFile(strMessage);

			string errPage = "~/Lib/ErrorPage.aspx";

            // Clearing the error stops ASP.NET from showing its own error page.
            context.Server.ClearError();

			// ajax 호줄시 location.href 로 reload 하기 때문에.
			if( context.Request["ws"] != null && context.Request["ws"] == "ajax" )
			{
				// The path is relative because the client runs this text as script from the
				// calling page's location.
				errPage = "../Lib/ErrorPage.aspx";
				context.Response.Clear();
				context.Response.Write("location.href = '" + errPage + "'");
				context.Response.End();
				return;
			}
            context.Server.Transfer(errPage);
        }

        public void Dispose() {}
    }
}
