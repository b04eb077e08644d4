/*
 * Builds a page that lists the current center's areas as a tree of links, with save and delete
 * buttons that are handled by client script. On the first request, Page_Load reads the areas from
 * the database into phList and fills the button and label captions from string resources. At the
 * top of every load it takes m_sManager from StrManager, before TranslateCaptioin reads from it,
 * and it clears the message literal on each request.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

using System.Text;
using System.Data.SqlClient;
using WFM70.Lib;

namespace WFM70.Conductor
{
    /// <summary>
    /// Pgid_Info의 요약 설명입니다.
    /// </summary>
    public class PGID_Info : ConBasePage
    {
        protected System.Web.UI.WebControls.Button Btn_Delete;
        protected System.Web.UI.WebControls.Literal Literal_Msg;
        protected System.Web.UI.WebControls.TextBox tb_name;
        protected System.Web.UI.WebControls.Button Btn_Save;
        protected System.Web.UI.WebControls.Literal ltl_title;
        protected System.Web.UI.WebControls.Literal ltl_groupname;
        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;
        protected System.Web.UI.WebControls.PlaceHolder phList;

        /// <summary>
        /// Caption lookup object. It is null until Page_Load assigns it, so TranslateCaptioin must
        /// only be called after that assignment.
        /// </summary>
        StringManager m_sManager = null;

        private void Page_Load(object sender, System.EventArgs e)
        {
            Literal_Msg.Text = "";
            m_sManager = StrManager;
            if(!IsPostBack)
            {
                BuildDivisionTree();
                TranslateCaptioin();

                //버튼에 대한 이벤트 추가
                Btn_Save.Attributes.Add("onclick", "cSave(); return false;");
                // Each handler ends by returning false, which cancels the button's default form
                // submit, so saving and removing run in client script with no postback.
                Btn_Delete.Attributes.Add("onclick", "cRemove(); return false;");
            }
        }

        #region 웹 폼 디자이너에서 생성한 코드
        protected override void OnInit(EventArgs e)
        {
            //
            // CODEGEN: 이 호출은 ASP.NET 웹 폼 디자이너에 필요합니다.
            //
            InitializeComponent();
            // InitializeComponent runs before base.OnInit so that Page_Load is already attached
            // when the Load event fires.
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

        #region 캡션 번역
        private void TranslateCaptioin()
        {
            Btn_Delete.Text  = m_sManager.GetStringRes("Btn_Delete");	//삭제하기
            Btn_Save.Text    = m_sManager.GetStringRes("Btn_Save");		//저장하기
            ltl_groupname.Text = m_sManager.GetStringRes("Word_Name");	//그룹이름
        }
        #endregion

        #region 구역정보 트리 생성
        private void BuildDivisionTree()
        {
            string scenter = CurCenter;
            string connectionString = ConnectString;

            // Selects the areas of one center, sorted by name. The center value is placed inside
            // the quoted literal just below, with any single quotes doubled and a null center
            // taken as an empty string.
            string sql = "SELECT AREA_CODE, AREA_NAME FROM SMC_AREA_CODE_INFO WHERE CENTER_ID = '{0}' ORDER BY AREA_NAME ";

            //Parameter Change 
            sql = string.Format(sql, (scenter ?? "").Replace("'", "''"));

            //**********************************************************************
            //쿼리에 해당하는 구역들을 보여줌
            int cnt = 0;
            StringBuilder sb = new StringBuilder();
            sb.Append("<ul id=\"dhtmlTree\">");
            using(SqlDataReader myReader = WfmDbHelper.WfmExecuteReader(connectionString, sql))
            {
                string tmpFormat = "<li class=\"leaf\"><a href=\"?ds={0}\" class=\"lbDivision\">{1}</a><div class=\"NodeData\"></div></li>";
                string area_cd   = "";
                string area_nm   = "";
             
                while(myReader.Read())
                {
                    area_cd = myReader["AREA_CODE"].ToString();
                    area_nm = myReader["AREA_NAME"].ToString();

                    // Codes are attribute-encoded for the href and names are text-encoded, so an
                    // area A1 named North & East renders as a link to ?ds=A1 showing North &amp;
                    // East.
                    sb.Append(string.Format(tmpFormat, HttpUtility.HtmlAttributeEncode(area_cd), HttpUtility.HtmlEncode(area_nm)));
                    cnt++;
                }
            }//end - using

            // When there are no rows the list still gets one placeholder item, so the ul element
            // is never left empty.
            if(cnt==0) sb.Append("<li>No data found</li>");
            sb.Append("</ul>");

            LiteralControl ctl = new LiteralControl(sb.ToString());

            // The markup goes in as a LiteralControl, so it is written to the response unchanged.
            phList.Controls.Add(ctl);
            //**********************************************************************
        }
        #endregion
    }
}
