/*
 * Renders the active split groups of SMC_AGENT_GROUP_INFO, joined to their area, as a three-level
 * HTML list (area, primary group, split) and adds it as one literal to phTreeView. The host sets
 * DbConnStr and optionally TreeListName and PreSelected. It then calls BuildSplitTree for a tree
 * whose splits carry checkboxes, or ExBuildSplitTree to mark the splits an agent is routed to,
 * with their priority. Both methods read rows sorted by area, primary and second id and open or
 * close list levels whenever those keys change. Each call appends another tree to the placeholder.
 */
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
	///		CheckBoxGroup에 대한 요약 설명입니다.
	/// </summary>
	public class CheckBoxGroup : System.Web.UI.UserControl 
	{
        #region 변수들
        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;
        protected System.Web.UI.WebControls.PlaceHolder phTreeView;

        private		string		m_sDbConnStr = "";
        /// <summary>
        /// Read only by ExBuildSplitTree. It holds a GID with ';' separators, for example 'A;P;S',
        /// and that split is then forced to priority 1.
        /// </summary>
        private		string		m_sPreSelected = "";
        private		string		m_sReqPath = "";
        private		string		m_sTreeListName = "Split List";
        #endregion
        #region 프로퍼티들
        public string	DbConnStr  { set { m_sDbConnStr = value;  } }
        public string   PreSelected{ set { m_sPreSelected = value; } }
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
		public void BuildSplitTree()
		{
			// The title goes through InnerText, so it is rendered as plain text rather than
			// markup.
			sp_OptTitle.InnerText = m_sTreeListName;
            // GID joins the area, primary and second ids with ':' and becomes the leaf's element
            // id and checkbox value. The ORDER BY is what lets the loop below detect level changes
            // by comparing keys with the previous row.
            string strSQL = @"
SELECT B.AREA_NAME, B.AREA_CODE, C.PRIMARY_GID, C.SECOND_GID, C.GROUP_NAME,
  C.AREA_CODE +':'+ C.PRIMARY_GID +':'+ C.SECOND_GID GID
FROM SMC_AGENT_GROUP_INFO C, SMC_AREA_CODE_INFO B
WHERE C.CENTER_ID = B.CENTER_ID AND B.AREA_CODE = C.AREA_CODE 
  AND C.USE_CHK = 'Y' 
ORDER BY B.AREA_CODE, C.PRIMARY_GID, C.SECOND_GID ";

			using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(m_sDbConnStr, strSQL))
			{
				// pri_area and pri_pgid hold the keys of the area and group lists currently open,
				// and the pre_* variables hold the current row's keys. pre_sgid keeps the last
				// row's value after the loop ends.
				string pri_area = "";
				string pre_area = "";
				string pri_pgid = "";
				string pre_pgid = "";
				string pre_sgid = "";
				string gGorupName = "";
				string strGidText = "";
				string pGorupName = "";
				string sGorupName = "";
				// {0} to {2} are the area, primary and second ids for the link query, and {3} is
				// the split name. {4} is the GID, used for the div id, the checkbox value and the
				// link id. {5} is the 'area / group / split' path shown as the tooltip.
				string strFmtGID = @"<li class=""leaf""><div id=""hd_{4}"" class=""splitHeader""><input type=""checkbox"" value=""{4}"" onclick=""cHdChk(this);"" /><a id=""{4}"" href=""?ds={0}&gp={1}&sp={2}"" title=""{5}"">{3}</a></div><div class=""NodeData""></div></li>";
				System.Text.StringBuilder strBuilder = new System.Text.StringBuilder();
				strBuilder.Append("<ul id=\"dhtmlTree\">");

                // bFirstDep and bSecDep record whether an area or a group list is open and still
                // needs its closing tags. iPridepth counts the groups in the open area and
                // iSecdepth the splits in the open group, so an empty level gets a placeholder
                // item when it is closed.
                bool bFirstDep = false;
                bool bSecDep = false;
                int iPridepth = 0;
                int iSecdepth = 0;
				while (dr.Read())
				{
					pre_area = dr["AREA_CODE"].ToString();
					pre_pgid = dr["PRIMARY_GID"].ToString();
					pre_sgid = dr["SECOND_GID"].ToString();
					// A new area first closes any open group and area lists, then opens its own
					// list. pri_pgid is cleared so that the group check below opens a group even
					// when the same primary id appeared under the previous area.
					if (!pri_area.Equals(pre_area))
					{
                        if (bSecDep)
                        {
                            if (iSecdepth == 0) strBuilder.Append("<li class=\"noList\"><div>No Split found</div></li>");
                            strBuilder.Append("</ul></li>");
                            bSecDep = false;
                        }
                        if (bFirstDep)
                        {
                            if (iPridepth == 0) strBuilder.Append("<li class=\"noList\"><div>No Group found</div></li>");
                            strBuilder.Append("</ul></li>");
                            bFirstDep = false;
                        }

                        pGorupName = HttpUtility.HtmlEncode(dr["AREA_NAME"].ToString());
                        strBuilder.Append("<li><span class=\"lbDivision\">" + pGorupName + "</span>");
                        strBuilder.Append("<ul>");
                        pri_area = pre_area;
                        pri_pgid = "";
                        bFirstDep = true;
                        iPridepth = 0;
                        iSecdepth = 0;
					}
					
					// The group label is the GROUP_NAME of the first row seen for this primary id.
					if (!pri_pgid.Equals(pre_pgid))
					{
                        if (bSecDep)
                        {
                            if (iSecdepth == 0) strBuilder.Append("<li class=\"noList\"><div>No Split found</div></li>");
                            strBuilder.Append("</ul></li>");
                            bSecDep = false;
                        }

                        gGorupName = HttpUtility.HtmlEncode(dr["GROUP_NAME"].ToString());
                        strBuilder.Append("<li>" + gGorupName);
                        strBuilder.Append("<ul>");
                        pri_pgid = pre_pgid;
                        bSecDep = true;
                        iPridepth++;
                        iSecdepth = 0;
					}
					
					// Rows whose SECOND_GID is '*****' only open their group and add no leaf.
					// Trace with rows (A1,P1,*****), (A1,P2,S1), (A2,P1,S2): A1 and P1 open. P2
					// closes P1 with 'No Split found' and adds leaf S1. A2 closes P2 and A1, then
					// opens A2 and P1 and adds leaf S2.
					if (!pre_sgid.Equals("*****")) 
					{
                        sGorupName = HttpUtility.HtmlEncode(dr["GROUP_NAME"].ToString());
                        // The area and group names were already HTML-encoded when those levels
                        // opened, so the path is not encoded again.
                        strGidText = pGorupName + " / " + gGorupName + " / " + sGorupName;
                        strBuilder.Append(string.Format(strFmtGID, HttpUtility.HtmlEncode(pre_area), HttpUtility.HtmlEncode(pre_pgid), HttpUtility.HtmlEncode(pre_sgid), sGorupName, HttpUtility.HtmlEncode(dr["GID"].ToString()), strGidText));

                        iSecdepth++;
					}
				}
			
				// pre_sgid is still empty when the reader returned no rows, and also when the last
				// row's SECOND_GID was null or empty.
				if (pre_sgid.Length == 0) strBuilder.Append("<li>No data found</li>");
				// The final group and area are closed without the 'No Split found' or 'No Group
				// found' checks made at key changes.
				if (bSecDep) strBuilder.Append("</ul></li>");
				if (bFirstDep) strBuilder.Append("</ul></li>");
				strBuilder.Append("</ul>");

				// The markup is emitted as raw text through a LiteralControl, which is why each
				// database value above is HTML-encoded before it is inserted.
				LiteralControl ltTreeView = new LiteralControl(strBuilder.ToString());
				phTreeView.Controls.Add(ltTreeView);
			}
		}
        /// <summary>
        /// 지정된 정보에 따라서 TreeView를 구성하여 Control에 추가한다.
        /// </summary>
        public void ExBuildSplitTree(string AgtID)
        {
            sp_OptTitle.InnerText = m_sTreeListName;
            // The split query is wrapped and left-joined to SMC_AGENT_MULTI_GROUP for one agent on
            // SECOND_GID. A split with no match for that agent gets RPRIORITY 99.
            string strSQL = @"
SELECT X.*, ISNULL(Y.ROUTE_PRIORITY, 99) RPRIORITY FROM
(
SELECT B.AREA_NAME, B.AREA_CODE, C.PRIMARY_GID, C.SECOND_GID, C.GROUP_NAME,
  C.AREA_CODE +':'+ C.PRIMARY_GID +':'+ C.SECOND_GID GID
FROM SMC_AGENT_GROUP_INFO C, SMC_AREA_CODE_INFO B
WHERE C.CENTER_ID = B.CENTER_ID AND B.AREA_CODE = C.AREA_CODE 
  AND C.USE_CHK = 'Y' 
--ORDER BY B.AREA_CODE, C.PRIMARY_GID, C.SECOND_GID
) X LEFT OUTER JOIN SMC_AGENT_MULTI_GROUP Y
 ON X.SECOND_GID = Y.SECOND_GID AND Y.AGENT_ID = '{0}'
ORDER BY X.AREA_CODE, X.PRIMARY_GID, X.SECOND_GID ";

            // Single quotes in the agent id are doubled so it stays one SQL string literal, for
            // example O'Neil becomes O''Neil. A null id is treated as empty.
            strSQL = string.Format(strSQL, (AgtID ?? "").Replace("'", "''"));
            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(m_sDbConnStr, strSQL))
            {
                string pri_area = "";
                string pre_area = "";
                string pri_pgid = "";
                string pre_pgid = "";
                string pre_sgid = "";
                string gGorupName = "";
                string strGidText = "";
                string pGorupName = "";
                string sGorupName = "";
                string GroupId    = "";
                string chkPremise = "";
                string priority   = "";
                // PreSelected uses ';' separators, so 'A;P;S' becomes 'A:P:S' and can be compared
                // with the GID column.
                string chkValue = m_sPreSelected.Replace(";", ":");

                // Leaves here have no checkbox, and {6} receives the class attribute that marks an
                // assigned split.
                string strFmtGID = @"<li class=""leaf""><a id=""{4}"" href=""?ds={0}&gp={1}&sp={2}"" title=""{5}""{6}>{3}</a></li>";
                System.Text.StringBuilder strBuilder = new System.Text.StringBuilder();
                strBuilder.Append("<ul id=\"dhtmlTree\">");

                bool bFirstDep = false;
                bool bSecDep = false;
                int iPridepth = 0;
                int iSecdepth = 0;
                while (dr.Read())
                {
                    pre_area = dr["AREA_CODE"].ToString();
                    pre_pgid = dr["PRIMARY_GID"].ToString();
                    pre_sgid = dr["SECOND_GID"].ToString();
                    if (!pri_area.Equals(pre_area))
                    {
                        if (bSecDep)
                        {
                            if (iSecdepth == 0) strBuilder.Append("<li class=\"noList\"><div>No Split found</div></li>");
                            strBuilder.Append("</ul></li>");
                            bSecDep = false;
                        }
                        if (bFirstDep)
                        {
                            if (iPridepth == 0) strBuilder.Append("<li class=\"noList\"><div>No Group found</div></li>");
                            strBuilder.Append("</ul></li>");
                            bFirstDep = false;
                        }

                        pGorupName = HttpUtility.HtmlEncode(dr["AREA_NAME"].ToString());
                        strBuilder.Append("<li><span class=\"lbDivision\">" + pGorupName + "</span>");
                        strBuilder.Append("<ul>");
                        pri_area = pre_area;
                        pri_pgid = "";
                        bFirstDep = true;
                        iPridepth = 0;
                        iSecdepth = 0;
                    }

                    if (!pri_pgid.Equals(pre_pgid))
                    {
                        if (bSecDep)
                        {
                            if (iSecdepth == 0) strBuilder.Append("<li class=\"noList\"><div>No Split found</div></li>");
                            strBuilder.Append("</ul></li>");
                            bSecDep = false;
                        }

                        gGorupName = HttpUtility.HtmlEncode(dr["GROUP_NAME"].ToString());
                        strBuilder.Append("<li>" + gGorupName);
                        strBuilder.Append("<ul>");
                        pri_pgid = pre_pgid;
                        bSecDep = true;
                        iPridepth++;
                        iSecdepth = 0;
                    }

                    // As in BuildSplitTree, the '*****' rows only open their group.
                    if (!pre_sgid.Equals("*****"))
                    {
                        chkPremise   = "";
                        sGorupName   = HttpUtility.HtmlEncode(dr["GROUP_NAME"].ToString());
                        GroupId      = dr["GID"].ToString();
                        // A split equal to the preselected GID shows as priority 1 whatever its
                        // stored priority. Any other split shows RPRIORITY as text.
                        priority     = chkValue.Equals(GroupId)? "1":dr["RPRIORITY"].ToString();
                        // Any priority other than '99' counts as assigned. The link gets class
                        // assigned, and a name such as 'Sales' becomes 'Sales [Priority: 2]'; the
                        // suffixed name also appears in the tooltip path.
                        if (priority != "99")
                        {
                            chkPremise   = " class=\"assigned\"";
                            sGorupName   = sGorupName + " [Priority: " + priority + "]";
                        }
                        strGidText = pGorupName + " / " + gGorupName + " / " + sGorupName;
                        strBuilder.Append(string.Format(strFmtGID, HttpUtility.HtmlEncode(pre_area), HttpUtility.HtmlEncode(pre_pgid), HttpUtility.HtmlEncode(pre_sgid), sGorupName, HttpUtility.HtmlEncode(GroupId), strGidText, chkPremise));
                        iSecdepth++;
                    }
                }

                // An empty pre_sgid means no rows were read, or the last row had no second id. The
                // following lines close the last open levels without placeholders.
                if (pre_sgid.Length == 0) strBuilder.Append("<li>No data found</li>");
                if (bSecDep) strBuilder.Append("</ul></li>");
                if (bFirstDep) strBuilder.Append("</ul></li>");
                strBuilder.Append("</ul>");

                LiteralControl ltTreeView = new LiteralControl(strBuilder.ToString());
                phTreeView.Controls.Add(ltTreeView);
            }
        }
    }
}
