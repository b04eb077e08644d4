using System;
using System.Data.SqlClient;
using System.Text;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor.UserContorl
{
	/// <summary>
	///		GroupTree에 대한 요약 설명입니다.
	/// </summary>
	public class GroupTree : System.Web.UI.UserControl 
	{
        #region 변수들
        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;
        protected System.Web.UI.WebControls.PlaceHolder phTreeView;

        private		string		m_sDbConnStr = "";
        private		string		m_sReqPath = "";
        private		string		m_sTreeListName = "Split List";
        #endregion
        #region 프로퍼티들
        public string	DbConnStr  { set { m_sDbConnStr = value;  } }
        public string   ReqPath    { set { m_sReqPath = value; } }
        public string   TreeListName{ set { m_sTreeListName = value; } }
        #endregion
		

		private void Page_Load(object sender, System.EventArgs e)
		{
			// 여기에 사용자 코드를 배치하여 페이지를 초기화합니다.

		}

		#region Web Form 디자이너에서 생성한 코드
		/// <summary>
		/// 디자이너 지원에 필요한 메서드입니다.
		/// 이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		protected override void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET Web Form 디자이너에 필요합니다.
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
        /// 지정된 정보에 따라서 TreeView를 구성하여 Control에 추가한다.
        /// </summary>
		public void BuildGroupTree()
		{
			// Builds a two-level list of areas and their primary groups. Only '*****' rows are
			// read, giving one row and one leaf per group. Rows must stay sorted by area so that
			// each area opens once.
			sp_OptTitle.InnerText = m_sTreeListName;
            string strSQL = @"
SELECT B.AREA_NAME, B.AREA_CODE, C.PRIMARY_GID, C.GROUP_NAME,
  C.AREA_CODE +';'+ C.PRIMARY_GID GID
FROM SMC_AGENT_GROUP_INFO C, SMC_AREA_CODE_INFO B
WHERE C.CENTER_ID = B.CENTER_ID AND B.AREA_CODE = C.AREA_CODE 
  AND C.USE_CHK = 'Y' AND C.SECOND_GID = '*****'
ORDER BY B.AREA_CODE, C.PRIMARY_GID ";

			using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(m_sDbConnStr, strSQL))
			{
				string pri_area = "";
				string pre_area = "";
				string pre_pgid = "";
				// The link carries only the area and primary group ids, with &amp; keeping the
				// query string valid in the attribute.
				string strFmtGID = @"<li class=""leaf""><a href=""?ds={0}&amp;gp={1}"">{2}</a><div class=""NodeData""></div></li>";
				System.Text.StringBuilder strBuilder = new System.Text.StringBuilder();
				strBuilder.Append("<ul id=\"dhtmlTree\">");
                bool bFirstDep = false;
                int iPridepth = 0;
				while (dr.Read())
				{
					pre_area = dr["AREA_CODE"].ToString();
					pre_pgid = dr["PRIMARY_GID"].ToString();
					if (!pri_area.Equals(pre_area))
					{
                        if (bFirstDep)
                        {
                            // Every area opened by a row gets that row's leaf at once, so
                            // iPridepth is at least 1 when an area closes.
                            if (iPridepth == 0) strBuilder.Append("<li class=\"noList\"><div>No Group found</div></li>");
                            strBuilder.Append("</ul></li>");
                            bFirstDep = false;
                        }
                        strBuilder.Append("<li><span class=\"lbDivision\">" + HttpUtility.HtmlEncode(dr["AREA_NAME"].ToString()) + "</span>");
                        strBuilder.Append("<ul>");
                        pri_area = pre_area;
                        bFirstDep = true;
                        iPridepth = 0;
					}
					strBuilder.Append(string.Format(strFmtGID, HttpUtility.HtmlEncode(pre_area), HttpUtility.HtmlEncode(pre_pgid), HttpUtility.HtmlEncode(dr["GROUP_NAME"].ToString())));
					iPridepth++;
				}
			
				// pre_pgid is empty only if no row was read, or if the last row's PRIMARY_GID was
				// null or empty.
				if (pre_pgid.Length == 0) strBuilder.Append("<li>No data found</li>");
				if (bFirstDep) strBuilder.Append("</ul></li>");
				strBuilder.Append("</ul>");

				// The tree is added as raw HTML, which is why area and group names are encoded
				// above.
				LiteralControl ltTreeView = new LiteralControl(strBuilder.ToString());
				phTreeView.Controls.Add(ltTreeView);
			}
		}
	}
}
