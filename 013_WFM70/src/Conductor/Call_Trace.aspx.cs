using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

using System.Data.SqlClient;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// Summary description for Call_Trace.
	/// </summary>
	public class Call_Trace : ConBasePage
	{
		protected System.Web.UI.WebControls.Button Btn_Preview;
		protected System.Web.UI.HtmlControls.HtmlInputText tb_sdt;
		protected System.Web.UI.HtmlControls.HtmlInputText tb_edt;
		protected System.Web.UI.WebControls.Literal Literal_Msg;
		protected System.Web.UI.WebControls.Label Lbl_custId;
		protected System.Web.UI.WebControls.Label Lbl_Term;
		protected System.Web.UI.WebControls.TextBox tb_id;
		/// <summary>
		/// WFM Error Message Manager
		/// </summary>
		WFM70.Lib.StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// Put user code to initialize the page here
			m_sManager = StrManager;
			// Literal text survives postbacks in view state, so it is cleared on every request.
			Literal_Msg.Text = "";
			
			// 0. 달력 지역화
			string sDateFormat = DateType;
			tb_sdt.Attributes["lang"] = sDateFormat;
			tb_sdt.Attributes["dayOffset"] = "4";   /* 오늘로부터 4일전까지 데이터를 자동 보정 (총 5일간) */
			tb_edt.Attributes["lang"] = sDateFormat;

			// 1. PAGE INIT
			if(!IsPostBack)
			{
				// 조회 버튼 클릭
				Btn_Preview.Attributes.Add("onclick", "goI('?tp=i');return false;");       // 최근 콜아이디
				
				// Captions are set only on the first load and carry over postbacks in the labels'
				// view state.
				TranslateCaptioin();
			}
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private void TranslateCaptioin()
		{
			Lbl_Term.Text = "Filter by Date";
			Lbl_custId.Text = "CLI (Caller ID)";
		}
	}
}
