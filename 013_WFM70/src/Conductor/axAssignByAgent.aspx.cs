/*
 * Serves asynchronous requests that show, return or replace the groups one agent belongs to,
 * chosen by the "tp" query value. With "u", AssignSplitToAgent clears the agent's extra group rows
 * and rewrites them from a posted list, and the page then falls through to render the grid. With
 * "q", RetrieveMultiAgent returns the agent's groups as JSON. With any other value,
 * ShowAgentMultiSplit binds Split_Grid and the rendered HTML is returned, with
 * Split_Grid_ItemDataBound reformatting cells during binding using the string resources held in
 * m_sManager. Each path writes one string as the whole response and ends it.
 */
using System;
using System.Data;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;
using System.IO;

using WFM70.Lib;

namespace WFM70.Conductor
{
    /// <summary>
    /// Summary description for axAssignByAgent.
    /// </summary>
    public class axAssignByAgent : ConBasePage
    {
        /// <summary>
        /// Bound by ShowAgentMultiSplit and rendered into the response; the ItemDataBound handler
        /// expects its first three cells to be group name, priority and skill.
        /// </summary>
        protected System.Web.UI.WebControls.DataGrid Split_Grid;

        /// <summary>
        /// Set at the top of Page_Load; Split_Grid_ItemDataBound reads it during DataBind, so it
        /// has to be assigned before any binding happens.
        /// </summary>
        private StringManager m_sManager;

        private void Page_Load(object sender, System.EventArgs e)
        {
            // A missing "tp" becomes empty, which selects the HTML grid path.
            string reqtp = (Request["tp"] != null) ? Request["tp"] : "";
            m_sManager = StrManager;

            string retStr = "SUCC";

            if (reqtp == "u")
            {
                retStr = AssignSplitToAgent();
            }

            // When the update returns a database error message instead of "SUCC", that message
            // becomes the response and no grid is rendered.
            if (retStr.Equals("SUCC"))
            {
                if (reqtp == "q")
                {
                    retStr = RetrieveMultiAgent();
                }
                else
                {
                    ShowAgentMultiSplit();

                    StringWriter stringWriter = new StringWriter();
                    HtmlTextWriter ttWriter = new HtmlTextWriter(stringWriter);

                    // An empty result shows a localized no-data message instead of an empty table.
                    if (Split_Grid.Items.Count == 0)
                    {
                        ttWriter.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
                    }
                    else
                    {
                        Split_Grid.RenderControl(ttWriter);
                    }
                    retStr = stringWriter.ToString();
                }
            }
			
            Response.Clear();
            Response.Write(retStr);
            // Ending the response here keeps the page's own markup from being appended after the
            // written string.
            Response.End();
        }

        #region Web Form Designer generated code
        /// <summary>
        /// Raises OnInit event
        /// </summary>
        /// <param name="e"></param>
        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }

        /// <summary>
        ///		Required method for Designer support - do not modify
        ///		the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {    
            this.Split_Grid.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Split_Grid_ItemDataBound);
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion

        /// <summary>
        /// Doubles single quotes so a value stays inside the quoted SQL literal it is formatted
        /// into, e.g. O'Neil becomes O''Neil; null passes through and string.Format then writes it
        /// as empty.
        /// </summary>
        private static string EscapeSql(string value)
        {
            return (value == null) ? value : value.Replace("'", "''");
        }

        private void ShowAgentMultiSplit()
        {
            string AgentID = (Request["id"] != null) ? Request["id"] : "";
            string CenterId = CurCenter;
            string Conn = ConnectString;

            // The agent's base row from SMC_AGENT_INFO gets priority '1' and its skill from
            // AGENT_LEVEL1 (default '9'); rows from SMC_AGENT_MULTI_GROUP take ROUTE_PRIORITY,
            // with null or '0' turned into 10. The group name comes from matching all four group
            // keys, the level name is joined on optionally, and rows are sorted by priority
            // ascending.
            string query = @"
SELECT Z.*, T.LEVEL_NAME
FROM
(
SELECT X.GROUP_NAME,  ISNULL(Y.AGENT_ID, 'NONE') AGENT_ID, Y.AGENT_NAME, Y.PRIORITY, Y.SKILL
FROM
(
SELECT AGENT_ID, AGENT_NAME, CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, '1' PRIORITY, ISNULL(AGENT_LEVEL1,'9') SKILL
FROM SMC_AGENT_INFO WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}' AND ISNULL(PCLESS_AGENT_FLAG,'N') <> 'Y' 
UNION
SELECT AGENT_ID, AGENT_NAME, CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, 
 CASE ISNULL(ROUTE_PRIORITY, '0') WHEN '0' THEN 10 ELSE ROUTE_PRIORITY END PRIORITY, AGENT_LEVEL SKILL
FROM SMC_AGENT_MULTI_GROUP WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}'
) Y, SMC_AGENT_GROUP_INFO X
WHERE X.CENTER_ID = Y.CENTER_ID AND X.AREA_CODE = Y.AREA_CODE 
    AND X.PRIMARY_GID = Y.PRIMARY_GID AND X.SECOND_GID = Y.SECOND_GID
) Z LEFT OUTER JOIN SMC_AGENT_LEVEL T
  ON T.LEVEL_TYPE = '0' AND Z.SKILL = T.LEVEL_CODE
ORDER BY Z.PRIORITY ASC ";

            query = string.Format(query, EscapeSql(CenterId), EscapeSql(AgentID));

            using (DataSet ds = WfmDbHelper.WfmExecuteDataset(Conn, query))
            {
                this.Split_Grid.DataSource = ds.Tables[0].DefaultView;
                this.Split_Grid.DataBind();
            }
        }

        /// <summary>
        /// Returns {"splits":[...]} where each id is AREA_CODE;PRIMARY_GID;SECOND_GID, the same
        /// first three fields AssignSplitToAgent expects back in each posted entry.
        /// </summary>
        private string RetrieveMultiAgent()
        {
            string AgentID = (Request["id"] != null) ? Request["id"] : "";
            string CenterId = CurCenter;
            string Conn = ConnectString;

            string query = @"
SELECT Y.PRIORITY, Y.SKILL, Y.AREA_CODE+';'+Y.PRIMARY_GID+';'+Y.SECOND_GID GID
FROM
(
SELECT AGENT_ID, AGENT_NAME, AREA_CODE, PRIMARY_GID, SECOND_GID, '1' PRIORITY, AGENT_LEVEL1 SKILL
FROM SMC_AGENT_INFO WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}' AND ISNULL(PCLESS_AGENT_FLAG,'N') <> 'Y'
UNION
SELECT AGENT_ID, AGENT_NAME, AREA_CODE, PRIMARY_GID, SECOND_GID, 
 CASE ISNULL(ROUTE_PRIORITY, '0') WHEN '0' THEN 10 ELSE ROUTE_PRIORITY END PRIORITY, AGENT_LEVEL SKILL
FROM SMC_AGENT_MULTI_GROUP WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}'
) Y ORDER BY Y.PRIORITY ";

            query = string.Format(query, EscapeSql(CenterId), EscapeSql(AgentID));

            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            sb.Append(("{ \"splits\": ["));

            string SplitJson = "\"id\":\"{0}\",\"priority\":\"{1}\",\"skill\":\"{2}\"";

            using (SqlDataReader rd = WfmDbHelper.WfmExecuteReader(Conn, query))
            {
                while (rd.Read())
                {
                    sb.Append(" {");
                    sb.Append(string.Format(SplitJson, rd["GID"].ToString(), rd["PRIORITY"].ToString(), rd["SKILL"].ToString()));
                    sb.Append("},");
                }
            }

            // Every row ends with a comma, so a closing blank object keeps the array valid JSON;
            // callers receive it as one extra empty entry, even when no rows were read.
            sb.Append("{\"id\":\"\",\"priority\":\"\",\"skill\":\"\"}");

            sb.Append("] }");
            return sb.ToString();
        }

        private void Split_Grid_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
        {
            if (e.Item.ItemType == ListItemType.Header)
            {
                e.Item.Cells[0].Text = m_sManager.GetStringRes("Group_Name");
                e.Item.Cells[1].Text = "Priority";
                e.Item.Cells[2].Text = "Skill";

                return;
            }

            if (e.Item.ItemType == ListItemType.Item || e.Item.ItemType == ListItemType.AlternatingItem)
            {
                // A stored priority of 10, the SQL value for a missing route priority, is shown as
                // 0, e.g. "10" displays as "- Priority 0".
                string str = e.Item.Cells[1].Text;
                if (str.Equals("10"))
                {
                    str = "0";
                }
                e.Item.Cells[1].Text = "- Priority " + str;
                e.Item.Cells[2].Text = "- " + e.Item.Cells[2].Text;
            }
        }

        /// <summary>
        /// Removes only this agent's extra group rows in this center; the base row in
        /// SMC_AGENT_INFO is left for UpdateBasicSplit.
        /// </summary>
        private void DeletePreAssigned(string Conn, string Center, string Agent)
        {
            string query = @"DELETE SMC_AGENT_MULTI_GROUP WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}' ";
            query = string.Format(query, EscapeSql(Center), EscapeSql(Agent));

            WfmDbHelper.WfmExecuteNonQuery(Conn, query);
        }

        /// <summary>
        /// SplitInfo is area code, primary id, secondary id, priority, skill; a priority of "10" is
        /// stored as "0", undoing the display mapping. Errors are returned as the exception message
        /// rather than thrown.
        /// </summary>
        private string AssignSplit(string Conn, string Center, string AgtId, string AgtName, string[] SplitInfo)
        {
            string retStr = "SUCC";

            if (SplitInfo[3] == "10")
                SplitInfo[3] = "0";

            string query = @"
INSERT INTO SMC_AGENT_MULTI_GROUP 
 (AGENT_ID, AGENT_NAME, ROUTE_PRIORITY, CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, AGENT_LEVEL)
VALUES ('{0}','{1}','{2}','{3}','{4}','{5}','{6}', '{7}') ";

            try
            {
                query = string.Format(query, EscapeSql(AgtId), EscapeSql(AgtName), EscapeSql(SplitInfo[3]), EscapeSql(Center), EscapeSql(SplitInfo[0]), EscapeSql(SplitInfo[1]), EscapeSql(SplitInfo[2]), EscapeSql(SplitInfo[4]));
                WfmDbHelper.WfmExecuteNonQuery(Conn, query);
            }
            catch (Exception ex)
            {
                retStr = ex.Message;
            }

            return retStr;
        }

        /// <summary>
        /// Moves the agent's base assignment in SMC_AGENT_INFO to the given group and skill;
        /// placeholder {4} is the agent id and {5} the skill, taken from SplitInfo[4].
        /// </summary>
        private string UpdateBasicSplit(string Conn, string Center, string Agent, string[] SplitInfo)
        {
            string retStr = "SUCC";

            string query = @"
UPDATE SMC_AGENT_INFO SET CENTER_ID = '{0}', AREA_CODE = '{1}', PRIMARY_GID = '{2}', SECOND_GID = '{3}',
 AGENT_LEVEL1 = '{5}' 
WHERE CENTER_ID = '{0}' AND AGENT_ID = '{4}'  ";

            query = string.Format(query, EscapeSql(Center), EscapeSql(SplitInfo[0]), EscapeSql(SplitInfo[1]), EscapeSql(SplitInfo[2]), EscapeSql(Agent), EscapeSql(SplitInfo[4]));

            try
            {
                WfmDbHelper.WfmExecuteNonQuery(Conn, query);
            }
            catch (Exception ex)
            {
                retStr = ex.Message;
            }

            return retStr;
        }

        /// <summary>
        /// The "splits" value is entries joined by '^', each with five ';'-separated fields; for
        /// "A;B;C;1;3^A;D;E;2;5" the first entry updates the base row to group A/B/C with skill 3
        /// and the second inserts group A/D/E with priority 2 and skill 5.
        /// </summary>
        private string AssignSplitToAgent()
        {
            string RetStr = "SUCC";

            string Conn = ConnectString;
            string Center = CurCenter;

            string AgtId = (Request["id"] != null) ? Request["id"] : "";
            string AgtName = (Request["name"] != null) ? Request["name"] : "";
            string sSplit = (Request["splits"] != null) ? Request["splits"] : "";

            string[] SplitList = sSplit.Split('^');

            // Runs before the loop and outside any try, so a failure here propagates and no
            // entries are written.
            DeletePreAssigned(Conn, Center, AgtId);

            foreach (string split in SplitList)
            {
                string[] SplitInfo = split.Split(';');
                // Entries with fewer than five fields, including the single empty one from an
                // empty "splits", are skipped.
                if (SplitInfo.Length >= 5)
                {
                    string SplitRet;
                    if (SplitInfo[3] == "1")
                    {
                        SplitRet = UpdateBasicSplit(Conn, Center, AgtId, SplitInfo);
                    }
                    else
                    {
                        SplitRet = AssignSplit(Conn, Center, AgtId, AgtName, SplitInfo);
                    }
                    // The first failure message is kept while later entries are still processed.
                    if (RetStr.Equals("SUCC"))
                        RetStr = SplitRet;
                }
            }
            return RetStr;
        }
    }
}
