using System;
using System.Resources;

using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;

namespace WFM70
{
	/// <summary>
	/// ProvSvrTime에 대한 요약 설명입니다.
	/// </summary>
	public class ProvSvrTime : System.Web.UI.Page
	{		
		private void Page_Load(object sender, System.EventArgs e)
		{			
			// Server local time in 24-hour form, for example "14:05:09".
			string strTime = System.DateTime.Now.ToString("HH:mm:ss");	
				
            // Clear drops the page markup and End stops the page, so the body is only the time
            // text.
            Response.Clear();
			Response.Write(strTime);			
			Response.End();
		}

		#region Web Form 디자이너에서 생성한 코드
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN : 이 호출은 ASP.NET Web Form 디자이너에 필요합니다.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// 디자이너 지원에 필요한 메서드입니다. 
		///이 메서드의 내용을 코드 편집기로 수정하지 마세요.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion
	}
}
