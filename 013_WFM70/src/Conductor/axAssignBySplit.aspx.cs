/*
 * Serves asynchronous requests for one group, identified by the "ds", "gp" and "sp" query values
 * within the current center, and its member agents. With "u", AssignAgentToSplit deletes the
 * group's extra membership rows and rewrites them from a posted agent list, and the grid is then
 * rendered. With "q", RetrieveMultiAgent returns JSON listing agents with their priority and skill
 * in this group and their total group count. Otherwise ShowAgentList binds Agent_Grid and its HTML
 * is returned, with Agent_Grid_ItemDataBound formatting cells using strings from m_sManager. The
 * chosen result, or an update error message, is written as the whole response.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Data.SqlClient;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.IO;
using System.Text.RegularExpressions;

using WFM70.Lib;

namespace WFM70.Conductor
{
    /// <summary>
    /// Summary description for axAssignBySplit.
    /// </summary>
    public class axAssignBySplit : ConBasePage
    {
        /// <summary>
        /// Bound by ShowAgentList; the ItemDataBound handler expects its cells in the order ID,
        /// name, priority, skill.
        /// </summary>
        protected System.Web.UI.WebControls.DataGrid Agent_Grid;

        /// <summary>
        /// Assigned at the start of Page_Load before any DataBind, because the ItemDataBound
        /// handler reads it.
        /// </summary>
        private StringManager m_sManager;

        private void Page_Load(object sender, System.EventArgs e)
        {
            string reqtp = (Request["tp"] != null) ? Request["tp"] : "";
            m_sManager = StrManager;

            string retStr = "SUCC";

            if (reqtp == "u")
            {
                retStr = AssignAgentToSplit();
            }

            // A failed update returns the database error text as the response and skips rendering.
            if (retStr.Equals("SUCC"))
            {
                if (reqtp == "q")
                {
                    retStr = RetrieveMultiAgent();
                }
                else
                {
                    ShowAgentList();

                    StringWriter stringWriter = new StringWriter();
                    HtmlTextWriter ttWriter = new HtmlTextWriter( stringWriter );

                    if (Agent_Grid.Items.Count == 0)
                    {
                        ttWriter.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
                    }
                    else
                    {
                        Agent_Grid.RenderControl(ttWriter);
                    }
                    retStr = stringWriter.ToString();
                }
            }
			
            Response.Clear();
            Response.Write(retStr);
            // Ending the response here keeps the page's own markup from following the written
            // string.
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
            this.Agent_Grid.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Agent_Grid_ItemDataBound);
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion

        /// <summary>
        /// Doubles single quotes so each value stays within its quoted SQL literal, e.g. a'b
        /// becomes a''b; null is returned unchanged and formatted as empty.
        /// </summary>
        private static string EscapeSql(string value)
        {
            return (value == null) ? value : value.Replace("'", "''");
        }

        private void ShowAgentList()
        {
            string DivisionId = (Request["ds"] != null) ? Request["ds"] : "";
            string GroupId = (Request["gp"] != null) ? Request["gp"] : "";
            string SplitId = (Request["sp"] != null) ? Request["sp"] : "";
            string CenterId = CurCenter;
            string Conn = ConnectString;

            // Agents whose base row is in this group get priority '1' and their AGENT_LEVEL1 skill
            // (default '9'), while agents with an extra membership row get ROUTE_PRIORITY, with
            // null or '0' turned into 10. Base rows whose AGENT_SKILL is '999' or '888' are left
            // out, the skill code is replaced by its level name, and rows are sorted by priority,
            // then name.
            string query = @"
SELECT S.AGENT_NAME, ISNULL(S.AGENT_ID, 'NONE') AGENT_ID, 
  S.PRIORITY, T.LEVEL_NAME SKILL
FROM
(
SELECT CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, 
  AGENT_ID, AGENT_NAME, '1' PRIORITY, ISNULL(AGENT_LEVEL1,'9') SKILL
FROM SMC_AGENT_INFO WHERE ISNULL(AGENT_SKILL,'000') NOT IN ('999','888') AND CENTER_ID = '{0}' 
  AND AREA_CODE ='{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' AND ISNULL(PCLESS_AGENT_FLAG,'N') <> 'Y'
UNION
SELECT  CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, AGENT_ID, AGENT_NAME, 
 CASE ISNULL(ROUTE_PRIORITY, '0') WHEN '0' THEN 10 ELSE ROUTE_PRIORITY END PRIORITY, AGENT_LEVEL SKILL
FROM SMC_AGENT_MULTI_GROUP WHERE CENTER_ID = '{0}' 
  AND AREA_CODE ='{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}'
) S LEFT OUTER JOIN SMC_AGENT_LEVEL T
  ON T.LEVEL_TYPE = '0' AND S.SKILL = T.LEVEL_CODE
ORDER BY S.PRIORITY ASC, S.AGENT_NAME ";

            query = string.Format(query, EscapeSql(CenterId), EscapeSql(DivisionId), EscapeSql(GroupId), EscapeSql(SplitId));

            DataSet ds = WfmDbHelper.WfmExecuteDataset(Conn, query);

            // The dataset is disposed once binding is done, even if binding throws.
            try
            {
                this.Agent_Grid.DataSource = ds.Tables[0].DefaultView;
                this.Agent_Grid.DataBind();
            }
            finally
            {
                if (ds != null)
                    ds.Dispose();
            }
        }

        private string RetrieveMultiAgent()
        {
            string DivisionId = (Request["ds"] != null) ? Request["ds"] : "";
            string GroupId = (Request["gp"] != null) ? Request["gp"] : "";
            string SplitId = (Request["sp"] != null) ? Request["sp"] : "";
            string CenterId = CurCenter;
            string Conn = ConnectString;

            // Starts from SMC_AGENT_INFO rows whose AGENT_SKILL is not '999' or '888' and attaches
            // this group's priority and skill when the agent belongs to it; non-members get
            // PRIORITY '10' and SKILL '-'. CNT adds the agent's base rows (excluding PCLESS
            // agents) to its SMC_AGENT_MULTI_GROUP rows across all groups, so one base row plus
            // two extra memberships gives 3.
            string query = @"
SELECT ISNULL(X.AGENT_ID, 'NONE') AGENT_ID, ISNULL(Y.PRIORITY, '10') PRIORITY,  ISNULL(Y.SKILL, '-') SKILL, Z.CNT
FROM SMC_AGENT_INFO X
 LEFT OUTER JOIN (
  SELECT S.AGENT_ID, S.PRIORITY, S.SKILL
  FROM (
    SELECT AGENT_ID, '1' PRIORITY, ISNULL(AGENT_LEVEL1,'9') SKILL 
    FROM SMC_AGENT_INFO WHERE ISNULL(AGENT_SKILL,'0') NOT IN ('999','888') 
      AND CENTER_ID = '{0}' AND AREA_CODE ='{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}'
      AND ISNULL(PCLESS_AGENT_FLAG,'N') <> 'Y'
    UNION
    SELECT AGENT_ID, 
	  CASE ISNULL(ROUTE_PRIORITY, '0') WHEN '0' THEN 10 ELSE ROUTE_PRIORITY END PRIORITY,
       AGENT_LEVEL SKILL
    FROM SMC_AGENT_MULTI_GROUP 
    WHERE CENTER_ID = '{0}' AND AREA_CODE ='{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}'
   ) S LEFT OUTER JOIN SMC_AGENT_LEVEL T
     ON T.LEVEL_TYPE = '0' AND S.SKILL = T.LEVEL_CODE
  ) Y ON X.AGENT_ID = Y.AGENT_ID 
  LEFT OUTER JOIN (
    SELECT AGENT_ID, SUM(CNT) CNT
	FROM (
	  SELECT AGENT_ID, COUNT(AGENT_ID) CNT FROM SMC_AGENT_INFO 
	  WHERE ISNULL(PCLESS_AGENT_FLAG,'N') <> 'Y' GROUP BY AGENT_ID
      UNION
      SELECT AGENT_ID, COUNT(AGENT_ID) CNT FROM SMC_AGENT_MULTI_GROUP GROUP BY  AGENT_ID
  ) X GROUP BY AGENT_ID
) Z ON X.AGENT_ID = Z.AGENT_ID
WHERE AGENT_SKILL NOT IN ('999', '888')
ORDER BY Z.AGENT_ID ";

            query = string.Format(query, EscapeSql(CenterId), EscapeSql(DivisionId), EscapeSql(GroupId), EscapeSql(SplitId));

            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            sb.Append(("{ \"agents\": ["));

            string AgentJson = "\"id\":\"{0}\",\"priority\":\"{1}\",\"skill\":\"{2}\",\"multicnt\":\"{3}\"";

            using (SqlDataReader rd = WfmDbHelper.WfmExecuteReader(Conn, query))
            {
                while (rd.Read())
                {
                    sb.Append(" {");
                    sb.Append(string.Format(AgentJson, rd["AGENT_ID"].ToString(), rd["PRIORITY"].ToString(), rd["SKILL"].ToString(), rd["CNT"].ToString()));
                    sb.Append("},");
                }
            }

            // Each row ends with a comma, so this blank agent with multicnt "0" closes the array
            // as valid JSON and appears as one extra entry.
            sb.Append("{\"id\":\"\",\"priority\":\"\",\"skill\":\"\",\"multicnt\":\"0\"}");

            sb.Append("] }");
            return sb.ToString();
        }

        private void Agent_Grid_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
        {
            if (e.Item.ItemType == ListItemType.Header)
            {
                e.Item.Cells[0].Text = "ID";
                e.Item.Cells[1].Text = m_sManager.GetStringRes("Agent_Name");
                e.Item.Cells[2].Text = "Priority";
                e.Item.Cells[3].Text = "Skill";

                return;
            }

            if (e.Item.ItemType == ListItemType.Item || e.Item.ItemType == ListItemType.AlternatingItem)
            {
                // Priority 10, the SQL value for a missing route priority, is shown as 0.
                string str = e.Item.Cells[2].Text;
                if (str.Equals("10"))
                {
                    str = "0";
                }
                e.Item.Cells[2].Text = "- Priority " + str;

                // The agent id is read from the bound row rather than a cell and shown as a
                // tooltip on the name cell.
                str = ((DataRowView)e.Item.DataItem)["AGENT_ID"].ToString();
                ((WebControl)e.Item.Cells[1]).Attributes.Add("title", "ID: " + str);

                e.Item.Cells[3].Text = "- " + e.Item.Cells[3].Text;
            }
        }

        /// <summary>
        /// Clears every agent's extra membership in this group; base rows in SMC_AGENT_INFO stay
        /// and are changed only by UpdateBasicSplit.
        /// </summary>
        private void DeletePreAssigned(string Conn, string Center, string Division, string Group, string Split)
        {
            string query = @"DELETE SMC_AGENT_MULTI_GROUP 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";

            query = string.Format(query, EscapeSql(Center), EscapeSql(Division), EscapeSql(Group), EscapeSql(Split));

            WfmDbHelper.WfmExecuteNonQuery(Conn, query);
        }

        /// <summary>
        /// AgentInfo is agent id, priority, skill, agent name; a priority of "10" is written as
        /// "0", reversing the display mapping. Database errors come back as the exception message.
        /// </summary>
        private string AssignAgent(string Conn, string Center, string Division, string Group, string Split, string[] AgentInfo)
        {
            string retStr = "SUCC";

            if (AgentInfo[1] == "10")
                AgentInfo[1] = "0";

            string query = @"
INSERT INTO SMC_AGENT_MULTI_GROUP 
 (AGENT_ID, AGENT_NAME, ROUTE_PRIORITY, CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, AGENT_LEVEL)
VALUES ('{0}','{1}','{2}','{3}','{4}','{5}','{6}', '{7}') ";

            try
            {
                query = string.Format(query, EscapeSql(AgentInfo[0]), EscapeSql(AgentInfo[3]), EscapeSql(AgentInfo[1]), EscapeSql(Center), EscapeSql(Division), EscapeSql(Group), EscapeSql(Split), EscapeSql(AgentInfo[2]));
                WfmDbHelper.WfmExecuteNonQuery(Conn, query);
            }
            catch (Exception ex)
            {
                retStr = ex.Message;
            }

            return retStr;
        }

        /// <summary>
        /// Moves the agent's base row to this group and sets AGENT_LEVEL1 from AgentInfo[2]; the
        /// row is matched only on center and agent id.
        /// </summary>
        private string UpdateBasicSplit(string Conn, string Center, string Division, string Group, string Split, string[] AgentInfo)
        {
            string retStr = "SUCC";

            string query = @"
UPDATE SMC_AGENT_INFO SET CENTER_ID = '{0}', AREA_CODE = '{1}', PRIMARY_GID = '{2}', SECOND_GID = '{3}',
 AGENT_LEVEL1 = '{5}' 
WHERE CENTER_ID = '{0}' AND AGENT_ID = '{4}'  ";

            query = string.Format(query, EscapeSql(Center), EscapeSql(Division), EscapeSql(Group), EscapeSql(Split), EscapeSql(AgentInfo[0]), EscapeSql(AgentInfo[2]));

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

        private int GetAssignedSplitNumber()
        {
            int AssignedSplitNum = 0;
            return AssignedSplitNum;
        }

        /// <summary>
        /// "agents" holds '^'-separated entries of four ';'-separated fields; for
        /// "a1;1;3;n1^a2;2;5;n2", a1's base row moves to this group with skill 3 and a2 is inserted
        /// with priority 2 and skill 5.
        /// </summary>
        private string AssignAgentToSplit()
        {
            string RetStr = "SUCC";

            string Conn = ConnectString;
            string Center = CurCenter;

            string DivisionId = (Request["ds"] != null) ? Request["ds"] : "";
            string GroupId = (Request["gp"] != null) ? Request["gp"] : "";
            string SplitId = (Request["sp"] != null) ? Request["sp"] : "";

            string sAgent = (Request["agents"] != null) ? Request["agents"] : "";

            string[] AgentList = sAgent.Split('^');

            // Runs before the loop without a try, so a failure here propagates and nothing is
            // written.
            DeletePreAssigned(Conn, Center, DivisionId, GroupId, SplitId);

            foreach (string agent in AgentList)
            {
                string[] AgentInfo = agent.Split(';');
                // Entries with fewer than four fields, such as the single empty entry from an
                // empty "agents" value, are skipped.
                if (AgentInfo.Length >= 4)
                {
                    string AgentRet;
                    if (AgentInfo[1] == "1")
                    {
                        AgentRet = UpdateBasicSplit(Conn, Center, DivisionId, GroupId, SplitId, AgentInfo);
                    }
                    else
                    {
                        AgentRet = AssignAgent(Conn, Center, DivisionId, GroupId, SplitId, AgentInfo);
                    }
                    // Only the first failure message is kept; later entries are still attempted.
                    if (RetStr.Equals("SUCC"))
                        RetStr = AgentRet;
                }
            }
            return RetStr;
        }
    }
}
