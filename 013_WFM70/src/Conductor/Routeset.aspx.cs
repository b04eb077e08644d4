/*
 * Builds a page that lists the current center's active services as a tree of links carrying
 * service and area codes, next to date, time and option inputs used by client script. On every
 * request, Page_Load writes the DateType value into the lang attribute of the three date boxes and
 * attaches the client handlers to the save and delete buttons. Only on the first request does it
 * build the service list into phList, set the hidden hd_gid value and fill the captions from
 * string resources. m_sManager is assigned before any caption lookup.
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
    /// Routeset의 요약 설명입니다.
    /// </summary>
    public class RouteSet : ConBasePage
    {
        protected System.Web.UI.WebControls.PlaceHolder phList;
        protected System.Web.UI.WebControls.CheckBox chk_use;

        protected System.Web.UI.WebControls.Button Btn_Save;
        protected System.Web.UI.WebControls.Button Btn_Delete;
        protected System.Web.UI.WebControls.DropDownList ddl_atp;
        protected System.Web.UI.WebControls.TextBox tb_specdt;
        protected System.Web.UI.WebControls.TextBox tb_edt;
        protected System.Web.UI.WebControls.TextBox tb_sdt;
        protected System.Web.UI.WebControls.TextBox tb_etm_hour;
        protected System.Web.UI.WebControls.TextBox tb_stm_hour;
        protected System.Web.UI.WebControls.TextBox tb_etm_min;
        protected System.Web.UI.WebControls.TextBox tb_stm_min;
        protected System.Web.UI.WebControls.DropDownList ddl_stmode;
        protected System.Web.UI.WebControls.DropDownList ddl_etmode;
        protected System.Web.UI.WebControls.DropDownList ddl_ttp;
        protected System.Web.UI.WebControls.Literal Literal_Msg;
        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;
        protected System.Web.UI.HtmlControls.HtmlInputHidden hd_gid;
        protected System.Web.UI.WebControls.TextBox tb_dest;

        /// <summary>
        /// Caption lookup object. It stays null until Page_Load assigns it at the start of each
        /// request.
        /// </summary>
        StringManager m_sManager = null;

        private void Page_Load(object sender, System.EventArgs e)
        {
            Literal_Msg.Text = "";
            m_sManager       = StrManager;
            string dateType  = DateType;
            
            // This runs outside the IsPostBack check, so the three date boxes carry the attribute
            // after postbacks as well.
            tb_specdt.Attributes.Add("lang", dateType);
            tb_sdt.Attributes.Add("lang", dateType);
            tb_edt.Attributes.Add("lang", dateType);

            if(!IsPostBack)
            {
                //service 목록
                ShowServiceList();

                //외부 js에 넘겨줄 해당일자 경로에 대한 구분자
                hd_gid.Value = "::";
                TranslateCaptioin();
            }

            //Button의 버튼이벤트 추가
            Btn_Save.Attributes.Add("onclick","cSave(); return false;");
            // Returning false cancels the default submit, so cSave and cRemove run in the browser
            // without a server round trip. These lines also run outside the IsPostBack check.
            Btn_Delete.Attributes.Add("onclick","cRemove(); return false;");
        }

        #region 웹 폼 디자이너에서 생성한 코드
        protected override void OnInit(EventArgs e)
        {
            //
            // CODEGEN: 이 호출은 ASP.NET 웹 폼 디자이너에 필요합니다.
            //
            InitializeComponent();
            // InitializeComponent must run before base.OnInit so that Page_Load is attached before
            // the Load event is raised.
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
            chk_use.Text     = m_sManager.GetStringRes("Word_Use");		//사용
            Btn_Save.Text    = m_sManager.GetStringRes("Btn_Save");		//저장하기
            Btn_Delete.Text  = m_sManager.GetStringRes("Btn_Delete");	//삭제하기
        }
        #endregion	

        #region 서비스 목록 보이기
        private void ShowServiceList()
        {
            string scenter     = CurCenter;
            string connectionString = ConnectString;
            
            StringBuilder sb = new StringBuilder();

            sb.Append("<ul id=\"dhtmlTree\">");
            // The outer list holds a single root item labelled Service List, and its nested ul
            // receives one leaf per service.
            sb.Append("<li><span class=\"lbDivision\">Service List</span>");
            sb.Append("<ul>");

                // Selects only the services flagged USE_CHK = 'Y' for the current center, in
                // service code order.
                string strsql = @"
SELECT SVC_CODE, AREA_CODE, SVC_NAME, CENTER_ID 
FROM SMC_VMS_SVC 
WHERE CENTER_ID = '{0}' AND USE_CHK = 'Y' 
ORDER BY SVC_CODE ";

                // Single quotes in the center value are doubled so the value stays within the
                // quoted literal. A null center becomes an empty string.
                strsql = string.Format(strsql, (scenter ?? "").Replace("'", "''"));

                using(SqlDataReader myReader = WfmDbHelper.WfmExecuteReader(connectionString, strsql))
                {
                    
                    string sSvc    = "";
                    int    ncount  = 0;
                    // &amp; is the escaped & that separates the svc and ds query parameters. Both
                    // codes are attribute-encoded and the name is text-encoded, because the string
                    // is rendered as it stands.
                    string tmpFmt  = "<li class=\"leaf\"><a href=\"?svc={0}&amp;ds={1}\">{2}</a><div class=\"NodeData\"></div></li>";

                    while(myReader.Read())
                    {
                        sSvc = myReader["SVC_CODE"].ToString();
                        
                        // For SVC_CODE S01 and AREA_CODE A1 the href becomes ?svc=S01&amp;ds=A1,
                        // which the browser reads as svc=S01 and ds=A1. The service name is
                        // text-encoded as the link text.
                        sb.Append(string.Format(tmpFmt, HttpUtility.HtmlAttributeEncode(sSvc), HttpUtility.HtmlAttributeEncode(myReader["AREA_CODE"].ToString()), HttpUtility.HtmlEncode(myReader["SVC_NAME"].ToString())));

                        ncount++;
                    }
                    
                    if(ncount == 0)
                    {
                        // With no active services the nested list gets one placeholder item
                        // instead of staying empty.
                        sb.Append("<li>No data</li>");
                    }
                }

            // Closes, in order, the nested list, the root item and the outer list that were opened
            // before the query.
            sb.Append("</ul></li></ul>");
            
            LiteralControl ctl = new LiteralControl(sb.ToString());

            // The markup is added as a LiteralControl and is rendered exactly as built.
            phList.Controls.Add(ctl);
        }
        #endregion
    }
}
