using System;
using System.Data.SqlClient;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// 서버 추가 페이지
	/// </summary>
	public class CodeInfo_Add : WFM70.Conductor.ConBasePage
	{
		protected System.Web.UI.WebControls.Literal Literal_Msg;
		protected System.Web.UI.WebControls.Button Btn_Delete;
		protected System.Web.UI.WebControls.Literal ltl_type;
		protected System.Web.UI.WebControls.Button Btn_Save;
		protected System.Web.UI.WebControls.TextBox edt_name;
		protected System.Web.UI.WebControls.TextBox edt_ip;
		protected System.Web.UI.WebControls.CheckBox chk_use;
		protected System.Web.UI.WebControls.Label ltl_title;
		protected System.Web.UI.WebControls.Literal ltl_sysname;
		protected System.Web.UI.WebControls.Literal ltl_usechk;
		protected System.Web.UI.HtmlControls.HtmlInputHidden hd_preip;
		protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;

		StringManager m_sManager;


		/// <summary>
		/// 페이지 로딩
		/// </summary>
		private void Page_Load(object sender, System.EventArgs e)
		{
			// 다국어 처리 관리자 생성
			m_sManager = this.StrManager;

			//Error Message 메시지 출력 LabelC
			Literal_Msg.Text = "";

			// 최초 1회만
			if(!this.Page.IsPostBack)
			{
				// Captions are set only on first load. Button and CheckBox text then carries
				// through view state on postbacks.
				TranslateCaptioin();
				// Save and delete run in client script. Returning false means these buttons never
				// post back.
				Btn_Save.Attributes.Add("onclick","cSave(); return false;");
				Btn_Delete.Attributes.Add("onclick","cRemove(); return false;");

			}

		}


		#region 웹 양식 디자이너에서 생성한 코드
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET 웹 양식 디자이너에 필요합니다.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// 디자이너 지원에 필요한 메서드입니다.
		/// 이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		/// <summary>
		/// 다국어 / 타이틀 / like optimize
		/// </summary>
		private void TranslateCaptioin()
		{
			// 삭제, 저장
			Btn_Delete.Text = m_sManager.GetStringRes("Btn_Delete");	
			Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");		
			// 사용
			chk_use.Text =  m_sManager.GetStringRes("Word_Use");

			//서버명
			ltl_sysname.Text = "Server Name";

		}

	}
}
