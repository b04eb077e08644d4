/*
 * Builds a page that lists a center's agents in a grid, giving each row a split-priority drop-down
 * and a skill-level drop-down, beside a split folder tree. On every load the skill levels are read
 * from SMC_AGENT_LEVEL into an in-memory HtmlSelect. On the first load the tree is built and the
 * agent grid is bound, and each data row's drop-downs are filled during binding by copying the
 * skill items from that in-memory list. The Save button only runs the client-side cSave function
 * and cancels the form submit, so saving does not come back through this class.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Data.SqlClient;

using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor
{
	public class AssignBySplit : ConBasePage
	{
        protected System.Web.UI.WebControls.Literal Literal_Msg;
        protected System.Web.UI.WebControls.Button Btn_Save;

        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_ListTitle;

        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;

        protected System.Web.UI.WebControls.DataGrid Grid_List;

        /// <summary>
        /// InitSkillLevels replaces this on every request with a new HtmlSelect that is never added
        /// to the page; it only serves as the template from which FillSkillList copies skill items
        /// into each row.
        /// </summary>
        protected System.Web.UI.HtmlControls.HtmlSelect dumSkill;
        protected WFM70.Conductor.UserContorl.FolderTree uftList;

        /// <summary>
        /// Set from StrManager at the start of Page_Load and used during grid binding for the
        /// localized header and no-data texts.
        /// </summary>
        private StringManager m_sManager;        	

		private void Page_Load(object sender, System.EventArgs e)
		{
			// Put user code to initialize the page here
            Literal_Msg.Text = "";
            m_sManager = StrManager;
            // Runs before the postback check because FillSkillList reads dumSkill, which is
            // rebuilt here rather than kept between requests.
            InitSkillLevels();

            if (!this.IsPostBack)
            {
                // The tree control receives the connection string before it is asked to build the
                // split tree.
                uftList.DbConnStr = ConnectString;
                uftList.BuildSplitTree();
                ShowAllAgents();
                // Returning false from the handler stops the browser from submitting the form, so
                // this button never causes a server postback.
                Btn_Save.Attributes.Add("onclick", "cSave(); return false;");
            }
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
            this.Grid_List.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Grid_List_ItemDataBound);
            this.Load += new System.EventHandler(this.Page_Load);
        }
		#endregion

        private void InitSkillLevels()
        {
            dumSkill = new HtmlSelect();
            string Conn = ConnectString;
            // Only LEVEL_TYPE '0' rows are read; a null LEVEL_NAME falls back to 'Skill ' plus the
            // code, so code 3 gives "Skill 3".
            string sqlstr = @"
SELECT LEVEL_CODE, ISNULL(LEVEL_NAME, 'Skill '+LEVEL_CODE) LNAME 
FROM SMC_AGENT_LEVEL WHERE LEVEL_TYPE = '0' ORDER BY LEVEL_CODE ";

            using (SqlDataReader dr = WFM70.Lib.WfmDbHelper.WfmExecuteReader(Conn, sqlstr))
            {
                ListItem li = null;

                string rowValue = "";
                string rowData = "";

                while (dr.Read())
                {
                    li = new ListItem();
                    rowValue = dr["LEVEL_CODE"].ToString();
                    rowData = dr["LNAME"].ToString();

                    // Codes "1" and "9" are marked as the ends of the scale; a row with code 9 and
                    // name "Skill 9" shows "Skill 9 (Lowest)".
                    if (rowValue == "1")
                    {
                        rowData += " (Highest)";
                    }
                    else if (rowValue == "9")
                    {
                        rowData += " (Lowest)";
                    }

                    li.Text = rowData;
                    li.Value = rowValue;

                    dumSkill.Items.Add(li);
                }
            }
        }

        /// <summary>
        /// Adds a fresh copy of each template skill item so that no ListItem instance is shared
        /// between rows. A Skill of "-1" leaves nothing preselected, and a value not in the list is
        /// ignored. A control that is not a DropDownList, including null when FindControl finds
        /// nothing, is left untouched.
        /// </summary>
        private void FillSkillList(Control obj, string Skill)
        {
            if (obj is DropDownList)
            {
                DropDownList ret = (DropDownList)obj;
                ListItem newItem = null;
                ListItem tmpItem = null;
                int nListCnt = dumSkill.Items.Count;
                for (int i = 0; i < nListCnt; i++)
                {
                    tmpItem = dumSkill.Items[i];
                    newItem = new ListItem(tmpItem.Text, tmpItem.Value);
                    ret.Items.Add(newItem);
                }
                if (!Skill.Equals("-1"))
                {
                    tmpItem = ret.Items.FindByValue(Skill);
                    if (tmpItem != null)
                    {
                        tmpItem.Selected = true;
                    }
                }
            }
        }

        /// <summary>
        /// Fills a fixed scale of priorities 1 to 8, plus a lowest entry whose text is "0 (Lowest)"
        /// but whose value is "10". Selection follows the same "-1" and not-found rules as
        /// FillSkillList, and input that is not a DropDownList is ignored.
        /// </summary>
        private void FillPriorityList(Control obj, string Priority)
        {
            if (obj is DropDownList)
            {
                DropDownList ret = (DropDownList)obj;
                
                ListItem newItem = new ListItem("1 (Highest)", "1");
                ret.Items.Add(newItem);
                newItem = new ListItem("2", "2");
                ret.Items.Add(newItem);
                newItem = new ListItem("3", "3");
                ret.Items.Add(newItem);
                newItem = new ListItem("4", "4");
                ret.Items.Add(newItem);
                newItem = new ListItem("5", "5");
                ret.Items.Add(newItem);
                newItem = new ListItem("6", "6");
                ret.Items.Add(newItem);
                newItem = new ListItem("7", "7");
                ret.Items.Add(newItem);
                newItem = new ListItem("8", "8");
                ret.Items.Add(newItem);
                newItem = new ListItem("0 (Lowest)", "10");
                ret.Items.Add(newItem);
                
                if (!Priority.Equals("-1"))
                {
                    ListItem tmpItem = ret.Items.FindByValue(Priority);
                    if (tmpItem != null)
                    {
                        tmpItem.Selected = true;
                    }
                }
            }
        }

		private void ShowAllAgents()
		{
            string Center = CurCenter;
            string Conn = ConnectString;

            // Leaves out agents whose AGENT_SKILL is '999' or '888' and agents whose
            // PCLESS_AGENT_FLAG is 'Y'; a null AGENT_SKILL counts as '000' and so is kept.
            string sqlStr = @"
SELECT A.CENTER_ID, A.AGENT_ID, A.AGENT_NAME, A.AGENT_ID+' / '+A.AGENT_NAME AGTINFO , '1' PRIORITY, '9' SKILL
FROM SMC_AGENT_INFO A 
WHERE A.CENTER_ID = @center AND ISNULL(A.AGENT_SKILL,'000') NOT IN ('999','888') AND ISNULL(PCLESS_AGENT_FLAG,'N') <> 'Y'
ORDER BY AGENT_NAME ";

            SqlParameter[] sps = {
									 new SqlParameter("@center", Center)
								 };

            using (DataSet ds = WFM70.Lib.WfmDbHelper.WfmExecuteDataset(Conn, sqlStr, sps))
            {
                Grid_List.DataSource = ds.Tables[0].DefaultView;
                Grid_List.DataBind();
            }
		}

		private void Grid_List_ItemDataBound(object sender, DataGridItemEventArgs e)
		{
			if (e.Item.ItemType == ListItemType.Header)
			{
				e.Item.Cells[1].Text = m_sManager.GetStringRes("Agent_ID");
				e.Item.Cells[2].Text = m_sManager.GetStringRes("Agent_Name");
                e.Item.Cells[3].Text = "Split Priority";
                e.Item.Cells[4].Text = "Skill Level";
            }
			else if ((e.Item.ItemType == ListItemType.Item) || (e.Item.ItemType == ListItemType.AlternatingItem))
			{
				string agentId = ((DataRowView)e.Item.DataItem)["AGENT_ID"].ToString();
				// The row's id attribute carries the agent ID so client script can tell the rows
				// apart.
				e.Item.Attributes["id"] = agentId;					
				e.Item.Cells[2].Attributes.Add("title", "ID: " + agentId);

                Control dd = e.Item.Cells[3].FindControl("Priority");
                // Each row starts at priority value "10", the "0 (Lowest)" entry, and at skill
                // code "9" if the skill list contains that code.
                FillPriorityList(dd, "10");
                dd = e.Item.Cells[4].FindControl("Skill");
                FillSkillList(dd, "9");
            }
			else
			{
				// Any other item type reaching this branch is passed to WfmLib.GridNoRow along
				// with the localized no-data message.
				WfmLib.GridNoRow(sender,e,m_sManager.GetStringRes("Msg_NoData"));
			}
		}
	}
}
