/*
 * Code-behind for a database error page. On Load it shows the second '='-separated part of the svr
 * request value, or the whole value if it has no '='. It also shows a message for the num value,
 * followed by that number in parentheses. OnInit calls InitializeComponent, which wires Page_Load
 * to Load, before the base class init runs.
 */
using System;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace WFM70.Lib
{
	public class DbError : System.Web.UI.Page
	{
		protected System.Web.UI.HtmlControls.HtmlGenericControl sqlPath;
		protected System.Web.UI.HtmlControls.HtmlGenericControl errMsg;
		

		private void Page_Load(object sender, System.EventArgs e)
		{
			string strError = Request["num"] != null ? Request["num"] : "0";      // Error No
			string strSql   = Request["svr"] != null ? Request["svr"] : "" ;      // delimiter = '='

			string[] tmp = strSql.Split('=');

			if(tmp.Length > 1)
			{
				strSql = tmp[1];
			}

			this.sqlPath.InnerText = strSql;
			// num must parse as an int, or int.Parse throws. A missing num becomes 0 and shows the
			// general message.
			this.errMsg.InnerText = this.ShowErrorMessage(int.Parse(strError)) + " (" + strError + ")";
		}

		#region Web Form 디자이너에서 생성한 코드입니다.
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET Web Form 디자이너에 필요합니다.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		///		디자이너 지원에 필요한 메서드입니다. 
		///		이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private string ShowErrorMessage(int ErrorNo)
		{ 
			string strMessage="";

			// Known SQL Server error numbers get fixed texts, and any other number gets the
			// general message.
			switch(ErrorNo)		// SQL Error No
			{
				case 17:
					strMessage = "SQL Server does not exist or access denied.";
					break;
				
				case 18456:
					strMessage = "Login failed for user 'acdUser0'.";
					break;

				case 208:
					strMessage = "Invalid object name 'ACDDB'.";
					break;

				default:
					strMessage = "General database error";
					break;
			
			}

			return strMessage;
		}
	}
}
