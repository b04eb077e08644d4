/*
 * Wraps a database exception and, while being constructed, logs the request URL, SQL server name
 * and stack trace through WfmLib.WriteToFile, then sends the current web request to the DbError
 * page with the message and SQL error number in the query string. Callers that mark the request
 * with ws=ajax get a script line that changes location.href instead of a server-side transfer,
 * because a transfer would return a whole page to the script.
 */
using System;
using System.Data.SqlClient;
using System.Data.OleDb;
using System.Web;

namespace WFM70.Lib
{
  public class MyDbException: ApplicationException
  {
    public MyDbException(string message, Exception exp) : base(message, exp)
    {
      HttpContext page = HttpContext.Current;
      string url = page.Request.Url.ToString();

      SqlException sqlExp = exp as SqlException;
      string svrip = sqlExp.Server;

      string stackTrace = sqlExp.StackTrace;
      string errMsg = "\r\nURL : {0}\r\nError Message : {1}\r\nStackTrace :\r\n{2} ";
      errMsg = string.Format(errMsg, url, svrip, stackTrace);
      WfmLib.WriteToFile(errMsg);

      string locationStr = "~/Lib/DbError.aspx?svr=" + message + "&num=" + sqlExp.Number.ToString();
      page.Server.ClearError();
      
      if (page.Request["ws"] != null && page.Request["ws"] == "ajax")
      {
        locationStr = "../Lib/DbError.aspx?svr=" + message + "&num=" + sqlExp.Number.ToString();
        page.Response.Clear();
        page.Response.Write("location.href = '" + locationStr + "'");
        page.Response.End();
      }
      else
        page.Server.Transfer(locationStr, true);
    }
  }
}
