namespace WFM70.Conductor
{
	using System;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using System.Data.SqlClient;
	using WFM70.Lib;

	/// <summary>
	///		LeftMenu에 대한 요약 설명입니다.
	/// </summary>
	public class LeftMenu : ConBasePage
	{
		protected WFM70.Conductor.UserContorl.LeftMenu uftMenu;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// 여기에 사용자 코드를 배치하여 페이지를 초기화합니다.
			if(!IsPostBack)
			{
				//Left 메뉴의 기본 내용을 설정한다.
				string strUserID = (string)Session["LoginedUserKey"];
				// ud stays null when the session key has no entry in the pool, and the menu is
				// then left unset.
				LoginUserPool lup = Application["LoginUsers_Info"] as LoginUserPool;
				UserInfoData ud = lup.GetUser(strUserID);

				if(ud!=null)
				{
					this.uftMenu.UserLevel = ud.UserLevel;
					this.uftMenu.IvrType = GetIvrType();
					this.uftMenu.MenuFileName = "ConMenu.xml";
				}
			}
		}

		#region 웹 폼 디자이너에서 생성한 코드
		protected override void OnInit(EventArgs e)
		{
			base.OnInit(e);
			//
			// CODEGEN: 이 호출은 ASP.NET 웹 폼 디자이너에 필요합니다.
			//
			InitializeComponent();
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

		/// <summary>
		/// Returns IVR_TYPE from the first license row, or "0" when the table is empty or the
		/// column is null.
		/// </summary>
		private string GetIvrType()
		{
			string cs = ConnectString;
			string sql = "SELECT ISNULL(IVR_TYPE, '0') IVRTYPE FROM SMC_LICENSE_INFO ";

			string ivrType = "0";

			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(cs, sql))
			{
				if(dr.Read())
				{
					ivrType = dr["IVRTYPE"].ToString();
				}
			}

			return ivrType;
		}

	}
}
