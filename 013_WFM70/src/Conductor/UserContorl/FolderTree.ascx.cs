/*
 * Builds the same area, group and split HTML tree from SMC_AGENT_GROUP_INFO and adds it as a
 * literal to phTreeView. Leaf markup depends on LinkUse: '2' (the default) gives a link plus an
 * empty NodeData div, '1' a link only, and '0' a plain span with no link. BuildSplitTree marks the
 * splits whose second id equals PreSelected. ExBuildSplitTree joins one agent's route priorities
 * and marks the splits that have one. Both read rows ordered by area, primary and second id, open
 * a nested list on each key change, close the previous one, and append a further literal on every
 * call.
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
	///		FolderTree에 대한 요약 설명입니다.
	/// </summary>
	public class FolderTree : System.Web.UI.UserControl 
	{
        #region 변수들
        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;
        protected System.Web.UI.WebControls.PlaceHolder phTreeView;

        private		string		m_sDbConnStr = "";
        private		string		m_sPreSelected = "";
        private		string		m_sReqPath = "";
        /// <summary>
        /// Compared as a string. Values other than '0', '1' and '2' leave the initial leaf format
        /// in place, which is the same as the '2' format.
        /// </summary>
        private		string		m_LinkUse  = "2";
        private		string		m_sTreeListName = "Split List";
        #endregion
        #region 프로퍼티들
        public string	DbConnStr  { set { m_sDbConnStr = value;  } }
        /// <summary>
        /// BuildSplitTree compares this with SECOND_GID alone, while ExBuildSplitTree expects a
        /// full GID with ';' separators.
        /// </summary>
        public string   PreSelected{ set { m_sPreSelected = value; } }
        public string   ReqPath    { set { m_sReqPath = value; } }
        public string   TreeListName{ set { m_sTreeListName = value; } }
        public string   LinkUse    { set { m_LinkUse = value; } }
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
			sp_OptTitle.InnerText = m_sTreeListName;
            // Rows are sorted by area, primary and second id, which the loop relies on to detect
            // level changes. GID is formed as area:primary:second.
            string strSQL = @"
SELECT B.AREA_NAME, B.AREA_CODE, C.PRIMARY_GID, C.SECOND_GID, C.GROUP_NAME,
  C.AREA_CODE +':'+ C.PRIMARY_GID +':'+ C.SECOND_GID GID, ISNULL(DEFAULT_WRAPUP_TIME, 10) DEF_WRAPUP_TIME
FROM SMC_AGENT_GROUP_INFO C, SMC_AREA_CODE_INFO B
WHERE C.CENTER_ID = B.CENTER_ID AND B.AREA_CODE = C.AREA_CODE 
  AND C.USE_CHK = 'Y' 
ORDER BY B.AREA_CODE, C.PRIMARY_GID, C.SECOND_GID ";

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
				// Compared as-is with each row's SECOND_GID, so only the second id decides the
				// mark, and every leaf whose second id matches is marked.
				string pre_Selcol = m_sPreSelected;
				// Links use &amp; so the query string stays valid inside the HTML attribute.
				// Placeholders are {0} area, {1} primary id, {2} second id, {3} split name, {4}
				// GID, {5} full path and {6} class attribute.
				string strFmtGID = @"<li class=""leaf""><a id=""{4}"" href=""?ds={0}&amp;gp={1}&amp;sp={2}"" title=""{5}""{6}>{3}</a><div class=""NodeData""></div></li>";

                // The leaf format is chosen once, before the loop. The arguments passed for each
                // leaf must fit it: the span format takes four values and the link formats take
                // seven.
                if (m_LinkUse == "2")              {
                    strFmtGID = @"<li class=""leaf""><a id=""{4}"" href=""?ds={0}&amp;gp={1}&amp;sp={2}"" title=""{5}""{6}>{3}</a><div class=""NodeData""></div></li>";
                }
                else if (m_LinkUse == "0")
                {
                    // In the span format, {0} is the GID used as the id, {1} the split name, {2}
                    // the path tooltip and {3} the class attribute.
                    strFmtGID = @"<li class=""leaf""><span id=""{0}"" title=""{2}""{3}>{1}</span></li>";
                }
                else if (m_LinkUse == "1")                
                {
                    strFmtGID = @"<li class=""leaf""><a id=""{4}"" href=""?ds={0}&amp;gp={1}&amp;sp={2}"" title=""{5}""{6}>{3}</a></li>";                
                }
				System.Text.StringBuilder strBuilder = new System.Text.StringBuilder();
				strBuilder.Append("<ul id=\"dhtmlTree\">");

                // These flags and counters track which area and group lists are open, and how many
                // groups or splits each holds. An empty level is closed with a placeholder item at
                // the next key change.
                bool bFirstDep = false;
                bool bSecDep = false;
                int iPridepth = 0;
                int iSecdepth = 0;
				while (dr.Read())
				{
					pre_area = dr["AREA_CODE"].ToString();
					pre_pgid = dr["PRIMARY_GID"].ToString();
					pre_sgid = dr["SECOND_GID"].ToString();
					// A new area closes any open group and area lists before opening its own.
					// Clearing pri_pgid forces a new group list even when the primary id repeats
					// across areas.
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
					
					// A primary id change closes the previous group, adding 'No Split found' if it
					// had no leaves. Unlike CheckBoxGroup, the group label here is wrapped in a
					// span.
					if (!pri_pgid.Equals(pre_pgid))
					{
                        if (bSecDep)
                        {
                            if (iSecdepth == 0) strBuilder.Append("<li class=\"noList\"><div>No Split found</div></li>");
                            strBuilder.Append("</ul></li>");
                            bSecDep = false;
                        }

                        gGorupName = HttpUtility.HtmlEncode(dr["GROUP_NAME"].ToString());
                        strBuilder.Append("<li><span>" + gGorupName + "</span>");
                        strBuilder.Append("<ul>");
                        pri_pgid = pre_pgid;
                        bSecDep = true;
                        iPridepth++;
                        iSecdepth = 0;
					}
					
					// Rows with SECOND_GID '*****' open their group but never add a leaf.
					if (!pre_sgid.Equals("*****")) 
					{
                        sGorupName   = HttpUtility.HtmlEncode(dr["GROUP_NAME"].ToString());
                        strGidText   = pGorupName + " / " + gGorupName + " / " + sGorupName;
                        // For example, a PreSelected value of 'S1' gives class assigned to each
                        // leaf whose SECOND_GID is 'S1'. Other leaves get no class.
                        String selectItem = pre_Selcol.Equals(pre_sgid) ? " class=\"assigned\"" : "";
                        // Mode '0' uses the four-placeholder span format, so only the GID, name,
                        // path and class are passed.
                        if (m_LinkUse != "0")
                        {
                            strBuilder.Append(string.Format(strFmtGID, HttpUtility.HtmlEncode(pre_area), HttpUtility.HtmlEncode(pre_pgid), HttpUtility.HtmlEncode(pre_sgid), sGorupName, HttpUtility.HtmlEncode(dr["GID"].ToString()), strGidText, selectItem));
                        }else
                        {
                            strBuilder.Append(string.Format(strFmtGID, HttpUtility.HtmlEncode(dr["GID"].ToString()), sGorupName, strGidText, selectItem));
                        }
                        iSecdepth++;
					}
				}
			
				// Still empty when no rows were read, or when the last row's second id was null or
				// empty.
				if (pre_sgid.Length == 0) strBuilder.Append("<li>No data found</li>");
				// The last group and area are closed here with no placeholder check.
				if (bSecDep) strBuilder.Append("</ul></li>");
				if (bFirstDep) strBuilder.Append("</ul></li>");
				strBuilder.Append("</ul>");

				// The literal carries raw markup, so every database value placed in it is
				// HTML-encoded above.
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
            // The split list is left-joined to SMC_AGENT_MULTI_GROUP on SECOND_GID for one agent.
            // Splits without a row for that agent get RPRIORITY 99, meaning unassigned.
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

            // Single quotes in the id are doubled so it stays inside the quoted SQL literal. A
            // null id becomes an empty string.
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
                // PreSelected arrives with ';' separators. Replacing them with ':' lets 'A;P;S'
                // match a GID of 'A:P:S'.
                string chkValue = m_sPreSelected.Replace(";", ":");

                string strFmtGID = @"<li class=""leaf""><a id=""{4}"" href=""?ds={0}&amp;gp={1}&amp;sp={2}"" title=""{5}""{6}>{3}</a><div class=""NodeData""></div></li>";
                // The same LinkUse choice as in BuildSplitTree. Here {6} carries the assigned
                // class taken from the priority check.
                if (m_LinkUse == "2")
                {
                    strFmtGID = @"<li class=""leaf""><a id=""{4}"" href=""?ds={0}&amp;gp={1}&amp;sp={2}"" title=""{5}""{6}>{3}</a><div class=""NodeData""></div></li>";
                }
                else if (m_LinkUse == "0")
                {
                    strFmtGID = @"<li class=""leaf""><span id=""{0}"" title=""{2}""{3}>{1}</span></li>";
                }
                else if (m_LinkUse == "1")
                {
                    strFmtGID = @"<li class=""leaf""><a id=""{4}"" href=""?ds={0}&amp;gp={1}&amp;sp={2}"" title=""{5}""{6}>{3}</a></li>";
                }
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

                    // Opens a group when the primary id changes. The label is the GROUP_NAME of
                    // the first row with that id.
                    if (!pri_pgid.Equals(pre_pgid))
                    {
                        if (bSecDep)
                        {
                            if (iSecdepth == 0) strBuilder.Append("<li class=\"noList\"><div>No Split found</div></li>");
                            strBuilder.Append("</ul></li>");
                            bSecDep = false;
                        }

                        gGorupName = HttpUtility.HtmlEncode(dr["GROUP_NAME"].ToString());
                        strBuilder.Append("<li><span>" + gGorupName + "</span>");
                        strBuilder.Append("<ul>");
                        pri_pgid = pre_pgid;
                        bSecDep = true;
                        iPridepth++;
                        iSecdepth = 0;
                    }

                    // Only rows with a real second id become leaves.
                    if (!pre_sgid.Equals("*****"))
                    {
                        chkPremise   = "";
                        sGorupName   = HttpUtility.HtmlEncode(dr["GROUP_NAME"].ToString());
                        GroupId      = dr["GID"].ToString();
                        // The preselected GID always shows as priority '1'. Other splits show
                        // their joined RPRIORITY, which is '99' when the agent has no route.
                        priority     = chkValue.Equals(GroupId)? "1":dr["RPRIORITY"].ToString();
                        // For example, RPRIORITY 3 makes the leaf class assigned and its name
                        // 'Name [Priority: 3]', and that suffix also appears in the tooltip path.
                        if (priority != "99")
                        {
                            chkPremise   = " class=\"assigned\"";
                            sGorupName   = sGorupName + " [Priority: " + priority + "]";
                        }

                        strGidText = pGorupName + " / " + gGorupName + " / " + sGorupName;
                        // The span format of mode '0' takes only the GID, name, path and class.
                        // The link formats take all seven values.
                        if (m_LinkUse != "0")
                        {
                            strBuilder.Append(string.Format(strFmtGID, HttpUtility.HtmlEncode(pre_area), HttpUtility.HtmlEncode(pre_pgid), HttpUtility.HtmlEncode(pre_sgid), sGorupName, HttpUtility.HtmlEncode(GroupId), strGidText, chkPremise));
                        }else
                        {
                            strBuilder.Append(string.Format(strFmtGID, HttpUtility.HtmlEncode(dr["GID"].ToString()), sGorupName, strGidText, chkPremise));
                        }
                        iSecdepth++;
                    }
                }

                // Emits 'No data found' when pre_sgid is empty, then closes the open levels
                // without the per-level placeholders.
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
