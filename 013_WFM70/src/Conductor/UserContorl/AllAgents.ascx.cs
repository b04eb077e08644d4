/*
 * Shows agents from SMC_AGENT_INFO in a DataGrid. The host sets DbConnStr and calls GetAllAgents,
 * whose DataBind raises Agent_Grid_ItemDataBound once per header and row to relabel the headers
 * and rewrite cells by position.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Web;
using System.Web.UI.WebControls;
using WFM70.Lib;

namespace WFM70.Conductor.UserContorl
{
	/// <summary>
	/// AllAgents.ascx에 대한 요약 설명입니다.
	/// </summary>
	public class AllAgents : System.Web.UI.UserControl
	{
        protected System.Web.UI.WebControls.DataGrid Agent_Grid;
        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;

        /// <summary>
        /// Must be set before GetAllAgents, because the query runs with whatever string is held. It
        /// is write-only and empty by default.
        /// </summary>
        public string	DbConnStr  { set { m_sDbConnStr = value;  } }
        public string	ListName   { set { m_sListName = value;   } }

        private		string		m_sDbConnStr = "";
        private		string		m_sListName = "Agent List";
        private		StringManager		m_sManager = null;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// 여기에 사용자 코드를 배치하여 페이지를 초기화합니다.
            m_sManager = new StringManager();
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
            this.Agent_Grid.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Agent_Grid_ItemDataBound);
            this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		public void GetAllAgents()
		{
            // A null AGENT_ID shows as 'NONE', and AGENT_SKILL becomes Y only for '111'. Skills
            // '999' and '888' are excluded, while a null skill counts as '000' and is kept.
            string strSQL = @"
SELECT AGENT_NAME, ISNULL(AGENT_ID, 'NONE') AGENT_ID, 
  AREA_CODE, PRIMARY_GID, SECOND_GID,
  BLEND_USE, USE_CHK, NO_ANSWER_DISCONNECT, 
  CASE AGENT_SKILL WHEN '111' THEN 'Y' ELSE 'N' END AGENT_SKILL, SECURITY_LEVEL, 
  REMARK, CALLBACK_YN CALLBACK_YN
FROM SMC_AGENT_INFO
WHERE ISNULL(AGENT_SKILL,'000') NOT IN ('999','888')
ORDER BY AGENT_ID, AGENT_NAME ";

            using (DataSet rsTable = WfmDbHelper.WfmExecuteDataset(m_sDbConnStr, strSQL))
            {
                Agent_Grid.DataSource = rsTable.Tables[0].DefaultView;
                Agent_Grid.DataBind();
            }
		}

        private void Agent_Grid_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
        {
            // Header cells are relabelled by index, so these positions must follow the grid's
            // column order.
            if (e.Item.ItemType == ListItemType.Header)
            {
                e.Item.Cells[1].Text = "";
                e.Item.Cells[2].Text = "ID";
                e.Item.Cells[3].Text = "Name";
                e.Item.Cells[4].Text = "Description";
                e.Item.Cells[5].Text = "Security Level";
            }
            else if 
             (e.Item.ItemType == ListItemType.AlternatingItem || e.Item.ItemType == ListItemType.Item)
            {
                DataRowView row = (DataRowView) e.Item.DataItem;

                string sId   = row["AGENT_ID"].ToString();
                // {0} is the agent id, used as both the id parameter and the link text. The
                // onclick returns getInf's result, so a false return keeps the browser from
                // following the link.
                string sPath = @"<a href=""?id={0}&ds={1}&gp={2}&sp={3}"" onclick=""return getInf(this);"">{0}</a>";
                
                e.Item.Cells[2].Text = string.Format(sPath, HttpUtility.HtmlEncode(sId), HttpUtility.HtmlEncode(row["AREA_CODE"].ToString()), HttpUtility.HtmlEncode(row["PRIMARY_GID"].ToString()), HttpUtility.HtmlEncode(row["SECOND_GID"].ToString()));
                // sPath is reused as a CSS class: a USE_CHK of 'Y' gives 'use', and any other
                // value, null included, gives 'disuse'.
                sPath = (row["USE_CHK"].ToString() == "Y")? "use":"disuse";
                e.Item.Cells[1].Attributes.Add( "class", sPath); 
                // The cell's original text is kept but put inside a span of class hide, so the
                // cell's class carries the visible status.
                e.Item.Cells[1].Text = "<span class=\"hide\">" + e.Item.Cells[1].Text + "</span>";
                // For example, a security level cell showing 3 becomes 'Level 3'.
                e.Item.Cells[5].Text = "Level " + e.Item.Cells[5].Text;
            }
        }
	}
}
