/*
 * Serves an AJAX endpoint that lists, reads, saves and deletes skill-based routing rows in
 * SMC_VMS_LEVEL_ROUTING for the agent groups of the current center, writing plain text back and
 * ending the response. The "tp" request value picks the path: "u" saves and then returns one group
 * as JSON, "d" deletes and then renders the list, "q" returns the stored routing codes as JSON,
 * and any other value renders Grid_List as HTML. Save and delete return "SUCC" or an exception
 * message, and a non-"SUCC" message is sent in place of any result. Every query is built with
 * string.Format from values passed through SqlSafe, and Grid_List_ItemDataBound rewrites the
 * header and row cells while ShowRouteInfo binds the grid.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using System.IO;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor
{
    /// <summary>
    /// Summary description for axRouting_Skill_Based.
    /// </summary>
    public class axSkillBasedRoute : ConBasePage
    {
        /// <summary>
        /// Grid_List_ItemDataBound addresses cells 1 to 4 by index, so the grid's columns must keep
        /// that order.
        /// </summary>
        protected System.Web.UI.WebControls.DataGrid Grid_List;
        /// <summary>
        /// WFM Error Message Manager
        /// </summary>
        StringManager m_sManager;

        private void Page_Load(object sender, System.EventArgs e)
        {
            // A missing "tp" becomes "", which matches no action and falls through to the HTML
            // list.
            string CmdType = (Request["tp"] != null) ? (string)Request["tp"] : "";
            // Starts as "SUCC" so that "q" and plain list requests, which run no write, go
            // straight to building the result.
            string strRet = "SUCC";

            // 1. 언어 설정 가져옴.
            m_sManager = StrManager;

            // 2. CHECK ACTION TYPE. 
            if (CmdType == "u")
                strRet = SaveRouteInfo();
            else if (CmdType == "d")
                strRet = DeleteRouteInfo();

            // 3. SUCC 일때만 RESULT CONSTRUCT.
            if (strRet.Equals("SUCC"))
            {
                // 데이터 가져오기
                if (CmdType == "q")
                    strRet = RetrieveRouteInfo();
                // 단건 조회
                else if (CmdType == "u")
                    strRet = ShowOneRouteInfo();
                else
                {
                    // A successful delete also lands here, so the caller gets the refreshed list
                    // HTML rather than a JSON object.
                    ShowRouteInfo();
                    StringWriter writer = new StringWriter();
                    HtmlTextWriter textwriter = new HtmlTextWriter(writer);

                    // ADD EMPTY LIST
                    if (Grid_List.Items.Count == 0)
                        textwriter.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
                    else
                        Grid_List.RenderControl(textwriter);

                    // The result is either the no-data div or the rendered table markup, never
                    // both.
                    strRet = writer.ToString();
                }
            }             

            // Clearing and ending the response here keeps the page's own markup out of the text
            // the client parses.
            Response.Clear();
            Response.Write(strRet);
            Response.End();
        }

        #region Web Form Designer generated code
        override protected void OnInit(EventArgs e)
        {
            //
            // CODEGEN: This call is required by the ASP.NET Web Form Designer.
            //
            InitializeComponent();
            base.OnInit(e);
        }

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {    
            this.Grid_List.ItemDataBound += new DataGridItemEventHandler(Grid_List_ItemDataBound);
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion

        // SQL 문자열 리터럴용 따옴표 처리
        private static string SqlSafe(string Value)
        {
            // Doubles single quotes so a value can sit inside a '...' SQL literal; for example
            // O'Neil becomes O''Neil, and null is passed back unchanged.
            return (Value == null) ? Value : Value.Replace("'", "''");
        }

        /// <summary>
        /// Binds every split of group "gp" in division "ds" except SECOND_GID '*****'; the left
        /// join keeps splits with no routing row, which then have null USE_CHK and levels and
        /// SEARCHTIME '-1'.
        /// </summary>
        private void ShowRouteInfo()
        {
            string strDivision = (Request["ds"] != null) ? (string)Request["ds"] : "";
            string strGroup = (Request["gp"] != null) ? (string)Request["gp"] : "";

            string strConn = ConnectString;
            string strCenter = CurCenter;

            // GID joins the three keys with semicolons, so area A1, group 10, split 3 gives
            // "A1;10;3"; the two level joins fall back to 'NONE' when no level name is found.
            string strSQL = @"
SELECT X.*, ISNULL(B.LEVEL_NAME, 'NONE') MINLEVEL, ISNULL(C.LEVEL_NAME, 'NONE') MAXLEVEL
FROM
(
SELECT A.CENTER_ID, A.AREA_CODE, A.PRIMARY_GID, A.SECOND_GID, A.GROUP_NAME,
  A.AREA_CODE +';'+ A.PRIMARY_GID +';'+ A.SECOND_GID GID,
  Y.USE_CHK, Y.BELOW_LEVEL, Y.BEYOND_LEVEL, ISNULL(Y.INTENTION_TIME, '-1') SEARCHTIME
FROM SMC_AGENT_GROUP_INFO A LEFT OUTER JOIN SMC_VMS_LEVEL_ROUTING Y
 ON  A.CENTER_ID = Y.CENTER_ID AND A.AREA_CODE = Y.AREA_CODE 
  AND A.PRIMARY_GID = Y.PRIMARY_GID AND A.SECOND_GID = Y.SECOND_GID
WHERE A.CENTER_ID = '{0}' AND A.AREA_CODE = '{1}' AND A.PRIMARY_GID = '{2}' AND A.SECOND_GID <> '*****'
) X 
 LEFT OUTER JOIN SMC_AGENT_LEVEL B
   ON B.LEVEL_TYPE = '0' AND  X.BELOW_LEVEL = B.LEVEL_CODE
 LEFT OUTER JOIN  SMC_AGENT_LEVEL C
   ON C.LEVEL_TYPE = '0' AND X.BEYOND_LEVEL = C.LEVEL_CODE
ORDER BY GROUP_NAME ";

            strSQL = string.Format(strSQL, SqlSafe(strCenter), SqlSafe(strDivision), SqlSafe(strGroup));
			
            // ItemDataBound runs inside DataBind, so disposing the DataSet after binding leaves
            // the grid items already built.
            using (DataSet dCallerList = WfmDbHelper.WfmExecuteDataset(strConn, strSQL))
            {
                Grid_List.DataSource = dCallerList.Tables[0].DefaultView;
                Grid_List.DataBind();
            }
        }

        // 해당 그룹의 기본 스킬 라우팅 조회
        private string RetrieveRouteInfo()
        {
            // Returns the raw stored codes for one split as a JSON object with the keys use, min,
            // max and stime, for filling an edit form.
            string strDivision = (Request["ds"] != null) ? (string)Request["ds"] : "";
            string strGroup = (Request["gp"] != null) ? (string)Request["gp"] : "";
            string strSplit = (Request["sp"] != null) ? (string)Request["sp"] : "";

            string strConn = ConnectString;
            string strCenter = CurCenter;

            // Here a null INTENTION_TIME becomes 0, unlike the '-1' used by the list queries to
            // mean "no row".
            string strSQL = @"
SELECT AREA_CODE, PRIMARY_GID, SECOND_GID, USE_CHK, BELOW_LEVEL, BEYOND_LEVEL, 
ISNULL(INTENTION_TIME, 0) SEARCHTIME FROM SMC_VMS_LEVEL_ROUTING
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";

            strSQL = string.Format(strSQL, SqlSafe(strCenter), SqlSafe(strDivision), SqlSafe(strGroup), SqlSafe(strSplit));
			
            StringBuilder strBuilder = new StringBuilder();
            strBuilder.Append("{");

            int nCount = 0;
            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strConn, strSQL))
            {
                if (dr.Read())
                {
                    strBuilder.Append("\"use\":\"" + dr["USE_CHK"].ToString() + "\",");
                    strBuilder.Append("\"min\":\"" + dr["BELOW_LEVEL"].ToString() + "\",");
                    strBuilder.Append("\"max\":\"" + dr["BEYOND_LEVEL"].ToString() + "\",");
                    strBuilder.Append("\"stime\":\"" + dr["SEARCHTIME"].ToString() + "\"");

                    nCount++;
                }
            }

            // With no stored row the client still gets all four keys, as
            // {"use":"N","min":"1","max":"1","stime":"0"}.
            if (nCount == 0)
                strBuilder.Append("\"use\":\"N\",\"min\":\"1\",\"max\":\"1\",\"stime\":\"0\"");

            strBuilder.Append("}");

            return strBuilder.ToString();
        }

        /// <summary>
        /// Chooses update or insert by first counting rows with the same four keys, so one split
        /// keeps at most one row through this path.
        /// </summary>
        private string SaveRouteInfo()
        {
            string strDivision = (Request["ds"] != null) ? (string)Request["ds"] : "";
            string strGroup = (Request["gp"] != null) ? (string)Request["gp"] : "";
            string strSplit = (Request["sp"] != null) ? (string)Request["sp"] : "";

            string strConn = ConnectString;
            string strCenter = CurCenter;
            string strRet = "SUCC";

            if (IsExistRouting(strConn, strCenter, strDivision, strGroup, strSplit))
                strRet = UpdateRouteInfo(strConn, strCenter, strDivision, strGroup, strSplit);
            else
                strRet = InsertRouteInfo(strConn, strCenter, strDivision, strGroup, strSplit);

            return strRet;
        }

        private bool IsExistRouting(string Conn, string Center, string Division, string Group, string Split)
        {
            string strSQL = @"
SELECT COUNT(SECOND_GID) CNT FROM SMC_VMS_LEVEL_ROUTING 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";

            strSQL = string.Format(strSQL, SqlSafe(Center), SqlSafe(Division), SqlSafe(Group), SqlSafe(Split));
            // COUNT yields an int, so the scalar is unboxed directly.
            int nCount = (int)WfmDbHelper.WfmExecuteScalar(Conn, strSQL);

            return (nCount > 0);
        }

        /// <summary>
        /// Writes a new routing row with CHANGE_FLAG 'Y' from the posted use, min, max and stime
        /// values, then adds an admin log entry with type 1.
        /// </summary>
        private string InsertRouteInfo(string Conn, string Center, string Division, string Group, string Split)
        {
            string strRet = "SUCC";

            string strUse = (Request["use"] != null) ? (string)Request["use"] : "";
            string strMin = (Request["min"] != null) ? (string)Request["min"] : "";
            string strMax = (Request["max"] != null) ? (string)Request["max"] : "";
            string strTime = (Request["stime"] != null) ? (string)Request["stime"] : "";

            string strSQL = @"
INSERT INTO SMC_VMS_LEVEL_ROUTING 
 (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, USE_CHK, BELOW_LEVEL, BEYOND_LEVEL, INTENTION_TIME, CHANGE_FLAG)
VALUES ('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}', 'Y') ";

            strSQL = string.Format(strSQL, SqlSafe(Center), SqlSafe(Division), SqlSafe(Group), SqlSafe(Split),
                SqlSafe(strUse), SqlSafe(strMin), SqlSafe(strMax), SqlSafe(strTime));

            try
            {
                // If the insert throws, no log is written; if only the log throws, the row stays
                // and the exception text is returned instead of "SUCC".
                WfmDbHelper.WfmExecuteNonQuery(Conn, strSQL);

                string sTitle = "Skill-Based Routing: {0}/{1}/{2}/{3}";
                // For split 3, min 2, max 5 and time 30 the title reads "Skill-Based Routing:
                // 3/2/5/30".
                sTitle = string.Format(sTitle, Split, strMin, strMax, strTime);

                strSQL = CommLib.SendLog(AdminID, 1, sTitle);
                WfmDbHelper.WfmExecuteNonQuery(Conn, strSQL);
            }
            catch (Exception exp)
            {
                strRet = exp.Message;
            }
            return strRet;
        }

        /// <summary>
        /// Same as InsertRouteInfo but overwrites the existing row, again setting CHANGE_FLAG 'Y',
        /// and logs with type 3 instead of 1.
        /// </summary>
        private string UpdateRouteInfo(string Conn, string Center, string Division, string Group, string Split)
        {
            string strRet = "SUCC";

            string strUse = (Request["use"] != null) ? (string)Request["use"] : "";
            string strMin = (Request["min"] != null) ? (string)Request["min"] : "";
            string strMax = (Request["max"] != null) ? (string)Request["max"] : "";
            string strTime = (Request["stime"] != null) ? (string)Request["stime"] : "";

            string strSQL = @"
UPDATE SMC_VMS_LEVEL_ROUTING 
 SET USE_CHK = '{4}', BELOW_LEVEL = '{5}', BEYOND_LEVEL = '{6}', INTENTION_TIME = '{7}', CHANGE_FLAG = 'Y'
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";

            strSQL = string.Format(strSQL, SqlSafe(Center), SqlSafe(Division), SqlSafe(Group), SqlSafe(Split),
                SqlSafe(strUse), SqlSafe(strMin), SqlSafe(strMax), SqlSafe(strTime));

            try
            {
                WfmDbHelper.WfmExecuteNonQuery(Conn, strSQL);

                string sTitle = "Skill-Based Routing: {0}/{1}/{2}/{3}";
                sTitle = string.Format(sTitle, Split, strMin, strMax, strTime);

                strSQL = CommLib.SendLog(AdminID, 3, sTitle);
                WfmDbHelper.WfmExecuteNonQuery(Conn, strSQL);
            }
            catch (Exception exp)
            {
                strRet = exp.Message;
            }
            return strRet;

        }

        /// <summary>
        /// Builds a display-ready JSON object for one split, used after a save to refresh its row;
        /// when no group row matches, the result is just "{}".
        /// </summary>
        private string ShowOneRouteInfo()
        {
            string strDivision = (Request["ds"] != null) ? (string)Request["ds"] : "";
            string strGroup = (Request["gp"] != null) ? (string)Request["gp"] : "";
            string strSplit = (Request["sp"] != null) ? (string)Request["sp"] : "";

            string strConn = ConnectString;
            string strCenter = CurCenter;

            string strSQL = @"
SELECT X.*, ISNULL(B.LEVEL_NAME,'NONE') MINLEVEL, ISNULL(C.LEVEL_NAME,'NONE') MAXLEVEL
FROM
(
SELECT A.CENTER_ID, A.AREA_CODE, A.PRIMARY_GID, A.SECOND_GID, A.GROUP_NAME,
  Y.USE_CHK, Y.BELOW_LEVEL, Y.BEYOND_LEVEL, ISNULL(Y.INTENTION_TIME, '-1') SEARCHTIME
FROM SMC_AGENT_GROUP_INFO A LEFT OUTER JOIN SMC_VMS_LEVEL_ROUTING Y
 ON  A.CENTER_ID = Y.CENTER_ID AND A.AREA_CODE = Y.AREA_CODE 
  AND A.PRIMARY_GID = Y.PRIMARY_GID AND A.SECOND_GID = Y.SECOND_GID
WHERE A.CENTER_ID = '{0}' AND A.AREA_CODE = '{1}' AND A.PRIMARY_GID = '{2}' AND A.SECOND_GID = '{3}'
) X 
 LEFT OUTER JOIN SMC_AGENT_LEVEL B
   ON B.LEVEL_TYPE = '0' AND  X.BELOW_LEVEL = B.LEVEL_CODE
 LEFT OUTER JOIN  SMC_AGENT_LEVEL C
   ON C.LEVEL_TYPE = '0' AND X.BEYOND_LEVEL = C.LEVEL_CODE
ORDER BY GROUP_NAME ";

            strSQL = string.Format(strSQL, SqlSafe(strCenter), SqlSafe(strDivision), SqlSafe(strGroup), SqlSafe(strSplit));
			
            StringBuilder strBuilder = new StringBuilder();
            strBuilder.Append("{");

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strConn, strSQL))
            {
                if (dr.Read())
                {
                    // The group name is the only value escaped with JavaScriptStringEncode, so
                    // quotes in it cannot break the JSON string.
                    strBuilder.Append("\"gname\":\"" + HttpUtility.JavaScriptStringEncode(dr["GROUP_NAME"].ToString()) + "\",");
                    strBuilder.Append("\"use\":\"" + dr["USE_CHK"].ToString() + "\",");
                    // MINLEVEL is 'NONE' when there is no routing row or no matching level, and
                    // then the level range is sent empty.
                    if (dr["MINLEVEL"].ToString().Equals("NONE"))
                    {
                        strBuilder.Append("\"lvls\":\"\",");
                    }
                    else
                    {
                        // Lists the high level first, so MAXLEVEL "Gold" and MINLEVEL "Bronze"
                        // give "Gold to Bronze".
                        strBuilder.Append("\"lvls\":\"" + dr["MAXLEVEL"].ToString() + " to " + dr["MINLEVEL"].ToString() + "\",");
                    }
                    // '-1' marks a split with no routing row; otherwise 30 gives "Search After 30
                    // sec".
                    if (dr["SEARCHTIME"].ToString().Equals("-1"))
                    {
                        strBuilder.Append("\"stime\":\"\"");
                    }
                    else
                    {                        
                        strBuilder.Append("\"stime\":\"Search After " + dr["SEARCHTIME"].ToString() + " sec\"");
                    }
                    
                }
            }

            strBuilder.Append("}");

            return strBuilder.ToString();
        }

        /// <summary>
        /// Localizes the header cells and turns each data row into a clickable group link, a
        /// use/disuse state cell, a skill range and a search-time phrase.
        /// </summary>
        private void Grid_List_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
        {
            if (e.Item.ItemType == ListItemType.Header)
            {
                e.Item.Cells[1].Text = m_sManager.GetStringRes("Word_Use"); 
                e.Item.Cells[2].Text = m_sManager.GetStringRes("Word_Group"); 
                e.Item.Cells[3].Text = "Routing Skills";
                e.Item.Cells[4].Text = "Search Time";                
            }
            else if (e.Item.ItemType == ListItemType.Item || e.Item.ItemType == ListItemType.AlternatingItem)
            {
                DataRowView drv = (DataRowView)e.Item.DataItem;
                // The bound group name is captured before cell 2 is replaced by the link that
                // wraps it.
                string sGroupName = e.Item.Cells[2].Text;

                // The link carries the row's division, group and split keys as query values, and
                // getInf handles the click.
                const string ARG = "<a href=\"?ds={0}&gp={1}&sp={2}\" onclick=\"return getInf(this);\">{3}</a>";

                e.Item.Cells[2].Text = string.Format(ARG, drv["AREA_CODE"].ToString(), 
                    drv["PRIMARY_GID"].ToString(), 
                    drv["SECOND_GID"].ToString(),
                    sGroupName);

                // Any USE_CHK other than "Y", including null from a split without routing, gets
                // the "disuse" class.
                string sWord = ((drv["USE_CHK"].ToString() == "Y") ? "use" : "disuse");

                e.Item.Cells[1].Attributes.Add("class", sWord);

                // The original cell text is kept inside a span with class "hide" so the CSS class
                // alone drives what is shown.
                e.Item.Cells[1].Text = "<span class=\"hide\">" + e.Item.Cells[1].Text + "</span>";

                if (drv["MINLEVEL"].ToString().Equals("NONE"))
                {
                    e.Item.Cells[3].Text = "- No Skill Routing Assigned";
                }
                else
                    e.Item.Cells[3].Text = "- " + drv["MAXLEVEL"] + " to " + drv["MINLEVEL"];

                // With no routing row the search-time cell is blanked; otherwise its own bound
                // text is wrapped, so 30 shows as "- Search After 30 sec".
                if (drv["SEARCHTIME"].ToString().Equals("-1"))
                {
                    e.Item.Cells[4].Text = "";
                }
                else
                    e.Item.Cells[4].Text = "- Search After " + e.Item.Cells[4].Text + " sec";                
            }
        }

        /// <summary>
        /// Removes the routing row for the posted keys; unlike insert and update it writes no admin
        /// log entry, and an error comes back as the exception message.
        /// </summary>
        private string DeleteRouteInfo()
        {
            string strRet = "SUCC";

            string strDivision = (Request["ds"] != null) ? (string)Request["ds"] : "";
            string strGroup = (Request["gp"] != null) ? (string)Request["gp"] : "";
            string strSplit = (Request["sp"] != null) ? (string)Request["sp"] : "";

            string strConn = ConnectString;
            string strCenter = CurCenter;

            string strSQL = @"
DELETE SMC_VMS_LEVEL_ROUTING 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";

            strSQL = string.Format(strSQL, SqlSafe(strCenter), SqlSafe(strDivision), SqlSafe(strGroup), SqlSafe(strSplit));

            try
            {
                WfmDbHelper.WfmExecuteNonQuery(strConn, strSQL);
            }
            catch (Exception exp)
            {
                strRet = exp.Message;
            }
            return strRet;
        }
    }
}
