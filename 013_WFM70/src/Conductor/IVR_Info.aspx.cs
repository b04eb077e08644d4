/*
 * Code-behind for a page that lists IVR services as a split tree and holds the fields used to edit
 * one. On first load only, it gives the FolderTree control the connection string and title, builds
 * the tree and fills the captions from string resources. It also routes the save and delete
 * buttons to the client functions cSave and cRemove, returning false so neither button posts back
 * on its own. A postback only clears the message literal.
 */
namespace WFM70.Conductor {
    using System;
    using System.Web;
    using System.Web.UI.WebControls;
    using System.Web.UI.HtmlControls;

    using WFM70.Lib;
    using WFM70.Conductor.UserContorl;

    
    /// <summary>
    ///		IVR_Info 的摘要描述。
    /// </summary>
	public class IVR_Info : ConBasePage
    {
        #region "本頁面使用之內部變數"
        protected System.Web.UI.WebControls.Button Btn_Delete;
        protected System.Web.UI.WebControls.Literal Literal_Msg;
        protected System.Web.UI.WebControls.Button Btn_Save;

        protected System.Web.UI.WebControls.TextBox tb_name;
        protected System.Web.UI.WebControls.TextBox tb_desc;
        protected System.Web.UI.WebControls.TextBox tb_gname;
        protected System.Web.UI.HtmlControls.HtmlInputHidden hd_gid;
        protected WFM70.Conductor.UserContorl.FolderTree uftList;
        protected System.Web.UI.WebControls.Literal ltl_group;
        protected System.Web.UI.WebControls.Literal ltl_svcname;
        protected System.Web.UI.WebControls.Literal ltl_remark;
        protected System.Web.UI.HtmlControls.HtmlInputCheckBox chk_use;
        protected System.Web.UI.WebControls.Literal ltl_usechk;
        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;
        
        private StringManager m_sManager;
        #endregion

        #region "Web Form 設計工具產生的程式碼"
        override protected void OnInit(EventArgs e)
        {
            //
            // 設計工具所需的呼叫。
            //
            InitializeComponent();
            base.OnInit(e);
        }
		
        /// <summary>
        ///		此為設計工具支援所必須的方法 - 請勿使用程式碼編輯器修改
        ///		這個方法的內容。
        /// </summary>
        private void InitializeComponent()
        {    
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion

        #region "本頁面使用之表單 Load 事件處理常式"
        private void Page_Load(object sender, System.EventArgs e)
        {
            //  在此加入使用者程式碼以初始化網頁
            Literal_Msg.Text = "";
            // TranslateCaptioin reads captions through m_sManager, so it is assigned before the
            // first-load block.
            m_sManager = StrManager;

            if (!IsPostBack)
            {
                // Connection and title are assigned before BuildSplitTree is called.
                uftList.DbConnStr = ConnectString;
                uftList.TreeListName = "IVR Service List";
                uftList.BuildSplitTree();

                TranslateCaptioin();

                Btn_Save.Attributes.Add("onclick", "cSave(); return false;");
                Btn_Delete.Attributes.Add("onclick", "cRemove(); return false;");
            }
        }

        private void TranslateCaptioin()
        {
            Btn_Delete.Text = m_sManager.GetStringRes("Btn_Delete");
            Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");
            ltl_usechk.Text = m_sManager.GetStringRes("Word_Use");
            ltl_svcname.Text = m_sManager.GetStringRes("Word_SvcName");
            ltl_remark.Text = m_sManager.GetStringRes("Msg_Remark");
            // This label is fixed English text, not a string resource.
            ltl_group.Text = "Select Split";
        }
        #endregion
    }
}
