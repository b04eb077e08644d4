/*
 * Builds the list of top-level completion codes for a code editing page. On the first request
 * Page_Load sets the button and checkbox captions, renders the list and binds Save and Delete to
 * the client functions cSave and cRemove. ShowCodeList selects the rows whose second code is **,
 * sorts them by description, and writes each as a link under a single root node. Each link carries
 * the first code in its id and in the query string.
 */
using System;
using System.Data.SqlClient;
using System.Text;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor
{
    public class GroupRltCode_Input : ConBasePage
    {
        protected TextBox tb_id;
        protected TextBox tb_name;
        protected Button Btn_Save;
        protected Button Btn_Delete;
        protected Literal Literal_ErrMsg;
        protected CheckBox chk_use;
        protected PlaceHolder phList;

        private StringManager m_sManager;

        private void Page_Load(object sender, System.EventArgs e)
        {
            m_sManager = this.StrManager;

            // tb_id is enabled again on every request, postbacks included.
            this.tb_id.Enabled = true;
            
            if(!this.Page.IsPostBack)
            {
                this.Btn_Delete.Text = m_sManager.GetStringRes("Btn_Delete");
                this.Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");
                chk_use.Text = m_sManager.GetStringRes("Word_Use");
                ShowCodeList();

                this.Btn_Save.Attributes.Add("onclick", "cSave(); return false;");
                this.Btn_Delete.Attributes.Add("onclick", "cRemove(); return false;");
            }
        }

        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }

        private void InitializeComponent()
        {
            this.Load += new System.EventHandler(this.Page_Load);
        }

        /// <summary>
        /// Returns the localised string for key through the string manager set in Page_Load.
        /// </summary>
        protected string Trans_Conv(string key)
        {
            return m_sManager.GetStringRes(key); 
        }
    
        private void ShowCodeList()
        {
            string cs = this.ConnectString;

            // Only rows with ** as the second code are listed, so each RESULT_CODE1 shows up once
            // for each such row.
            string sSQL = @"
SELECT RESULT_CODE1, RESULT_CODE2, CODE_DESC FROM SMC_GROUP_RESULT_CODE_INFO
WHERE RESULT_CODE2 = '**' ORDER BY CODE_DESC ";

            StringBuilder sb = new StringBuilder();
            sb.Append("<ul id=\"dhtmlTree\">");
            sb.Append("<li class=\"leaf\"><a id=\"ROOT_0\" class=\"lbDivision\" href=\"#dvOptContainer\">Completion Code List</a>");
            sb.Append("<ul>");

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(cs, sSQL))
            {
                // For example, code 10 with the description Sales produces an anchor with id UN_10
                // linking to ?ctp=l&uc=10, with the text Sales.
                string liFormat = "<li clas=\"leaf\"><a id=\"UN_{0}\" href=\"?ctp=l&uc={0}\">{1}</a><div class=\"NodeData\"></div></li>";
                string gType = "";
                string gNm = "";

                int rowCnt = 0;
                while (dr.Read())
                {
                    gType = dr["RESULT_CODE1"].ToString();
                    gNm = dr["CODE_DESC"].ToString();

                    sb.Append(string.Format(liFormat, gType, gNm));
                    rowCnt++;
                }

                // An empty result still gives the root node one placeholder child.
                if (rowCnt == 0)
                {
                    sb.Append("<li class=\"none\">No Data</li>");
                }
            }

            // Closes the child list, the root item and the outer list opened before the query.
            sb.Append("</ul></li></ul>");

            LiteralControl sli = new LiteralControl(sb.ToString());
            this.phList.Controls.Add(sli);
        }
    }
}
