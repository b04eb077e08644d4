namespace WFM70.Lib
{
	using System;
	using System.Data.SqlClient;
	using System.Web;

	/// <summary>
	/// Summary description for ErrorPage.
	/// </summary>
	public class ErrorPage : System.Web.UI.Page
	{
		protected System.Web.UI.HtmlControls.HtmlGenericControl sp_page;
		protected System.Web.UI.HtmlControls.HtmlGenericControl sp_msg;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// Request searches query string, form, cookies and server variables. InnerText
			// HTML-encodes the value, and a missing key leaves the span as written in the markup.
			if( Request["url"] != null )
				sp_page.InnerText = Request["url"].ToString();
		
			if( Request["msg"] != null )
				sp_msg.InnerText = Request["msg"].ToString();
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			// Page_Load is hooked up only in InitializeComponent. Without that call it never runs.
			base.OnInit(e);
		}
		
		/// <summary>
		/// Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion
	}
}
