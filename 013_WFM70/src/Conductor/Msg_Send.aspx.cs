/*
 * Sets up a message send page. It builds a split tree, copies the WBT mode from the environment
 * table into a hidden field for client script, and sets localized captions. Sending goes through
 * the client function cSend, not a postback.
 */
namespace WFM70.Conductor
{
	using System;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using WFM70.Lib;

	/// <summary>
	///		Msg_Send에 대한 요약 설명입니다.
	/// </summary>
	public class Msg_Send : WFM70.Conductor.ConBasePage
	{
		protected System.Web.UI.WebControls.Button Btn_MsgSend;
		protected System.Web.UI.WebControls.TextBox Edt_Msg;
		protected System.Web.UI.WebControls.Literal Literal_Msg;
		protected WFM70.Conductor.UserContorl.FolderTree uftList;
		protected System.Web.UI.HtmlControls.HtmlInputHidden hd_wbt;
		protected System.Web.UI.HtmlControls.HtmlGenericControl sp_selgroup;
		protected System.Web.UI.WebControls.Literal Literal_ErrMsg;
		protected System.Web.UI.WebControls.Literal ltl_msg;

		private StringManager m_sManager = null;


		private void Page_Load(object sender, System.EventArgs e)
		{
			// Cleared on each request so an old message does not carry over.
			this.Literal_Msg.Text = "";
			m_sManager = base.StrManager;

			if(!IsPostBack)
			{
				// Both properties must be set before BuildSplitTree builds the tree.
				this.uftList.DbConnStr = ConnectString;
				this.uftList.LinkUse = "1";

				//Tree를 구성한다.
				uftList.BuildSplitTree();
                
				//WBT 모드를 읽어온다.
                ReadWBTMode();
                
				TranslateCaptioin();

				Btn_MsgSend.Attributes.Add("onclick","cSend(); return false;");
			}
		}

		#region 웹 폼 디자이너에서 생성한 코드
		protected override void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET 웹 폼 디자이너에 필요합니다.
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

		private void TranslateCaptioin()
		{
			Btn_MsgSend.Text = m_sManager.GetStringRes("Btn_Send");

			ltl_msg.Text = m_sManager.GetStringRes("Word_Msg");
			sp_selgroup.InnerText = m_sManager.GetStringRes("Agent_List");
		}


		private void ReadWBTMode()
		{
            string sql = "SELECT ISNULL(WBT, '1') WBT FROM SMC_ENV ";
			string cs = ConnectString;
			string centerId = this.CurCenter;

			string retVal="";

			// Reads the scalar WBT column; a NULL column comes back as '1' through ISNULL.
			retVal =(string)WfmDbHelper.WfmExecuteScalar(cs, sql);

			// Stored in a hidden field so client script can read the mode.
			hd_wbt.Value = retVal;
		}
	}
}
