/*
 * Serves two kinds of request for moving agents into a blending group. Without tp=q it renders, as
 * a bare HTML fragment, the agents currently in the area and group pair named in the query string,
 * each with a checkbox and a status text. With tp=q it sends the chosen agents and the target
 * group to a server over a socket. Only if that send succeeds does it record the target group for
 * those agents in SMC_AGENT_INFO, and it answers with "SUCC" or an error text. SetAgentPauseState
 * runs first on every request and fills the status map that GetStatusDesc reads while rows are
 * bound.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Data.SqlClient;
using System.IO;

using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor
{
	public class axAdmin_Blending : ConBasePage
	{
        protected System.Web.UI.WebControls.DataGrid Grid_List;

		private StringManager m_sManager;
        /// <summary>
        /// Maps a status key to its display text: 'P' plus a break code for each break reason, and
        /// W, B and S for available, busy and wrap-up.
        /// </summary>
        private Hashtable m_htStatus;

        private void Page_Load(object sender, System.EventArgs e)
		{
            string type = (Request["tp"] != null) ? Request["tp"] : "";
            string results = "SUCC";
            
            m_sManager = StrManager;

            // Must run before ShowCurAgentList, because row binding calls GetStatusDesc, which
            // reads m_htStatus.
            SetAgentPauseState();

            if (type == "q")
            {
                results = DoBlending();
            }
            else
            {
                ShowCurAgentList();

                StringWriter sw = new StringWriter();
                HtmlTextWriter tw = new HtmlTextWriter(sw);

                if (Grid_List.Items.Count == 0)
                {
                    tw.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
                }
                else
                {
                    Grid_List.RenderControl(tw);
                }

                Response.Clear();
                Response.Write(sw.ToString());
                // Response.End ends the request here, so the lines below only run for the tp=q
                // branch.
                Response.End();
            }

            Response.Clear();
            Response.Write(results);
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
            this.Grid_List.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Grid_List_ItemDataBound);
            this.Load += new System.EventHandler(this.Page_Load);
        }
		#endregion

		private void ShowCurAgentList()
		{
            string curArea = (Request["ds"] != null) ? Request["ds"] : "";
            string curPG = (Request["gp"] != null) ? Request["gp"] : "";
            string curSG = (Request["sp"] != null) ? Request["sp"] : "";
            string Center = CurCenter;
            string Conn = ConnectString;

            // ds, gp and sp give the area, the primary group and the second group, and agents
            // whose BLENDCHGSTATUS is '2' or '3' are left out. For paused agents the pause code is
            // appended to the status: status 'P' with pause status '3' gives 'P3', which matches a
            // key built in SetAgentPauseState.
            string sqlStr = @"
SELECT A.AGENT_ID, A.AGENT_NAME, 
 A.PRIMARY_GID, A.SECOND_GID, A.AREA_CODE, 
 A.CURCAMPAIGN_NO, B.BLENDCHGSTATUS BLEND_MODE, ISNULL(A.BLEND_USE,'N') BLEND_USE, 
 CASE B.AGENTSTATUS WHEN 'P' THEN B.AGENTSTATUS+B.PAUSESTATUS ELSE B.AGENTSTATUS END AGTSTATUS
FROM SMC_AGENT_INFO A, SMC_AGENT_MONITORING B 
WHERE B.Center_ID = @center AND B.AREA_CODE = @area AND B.CURPRIMARY_GID = @pgid AND B.CURSECOND_GID = @sgid 
 AND A.CENTER_ID = B.CENTER_ID AND A.AGENT_ID = B.AGENT_ID 
 AND (B.BLENDCHGSTATUS NOT IN ('2','3'))
ORDER BY A.AGENT_NAME ";

            SqlParameter[] sps = {
									 new SqlParameter("@center", Center),
									 new SqlParameter("@area", curArea),
									 new SqlParameter("@pgid", curPG),
									 new SqlParameter("@sgid", curSG)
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
				e.Item.Cells[3].Text = m_sManager.GetStringRes("Word_Status");
			}
			else if ((e.Item.ItemType == ListItemType.Item) || (e.Item.ItemType == ListItemType.AlternatingItem))
			{
                DataRowView rowv = (DataRowView)e.Item.DataItem;
                e.Item.Attributes.Add("id", rowv["AGENT_ID"].ToString());
                // The query has already turned a null BLEND_USE into 'N', so such agents also get
                // a disabled checkbox.
                string ChkDiabled = (rowv["BLEND_USE"].ToString() == "N") ? "disabled=\"disabled\"" : "";
                // The checkbox id is the HTML-attribute-encoded agent ID, the same value as the
                // row id.
                e.Item.Cells[0].Text = string.Format("<input type=\"checkbox\" id=\"{0}\"{1} />", HttpUtility.HtmlAttributeEncode(rowv["AGENT_ID"].ToString()), ChkDiabled);

                // Rows whose BLEND_MODE is "1" get the Active class.
                if (rowv["BLEND_MODE"].ToString() == "1")
                {
                    e.Item.Attributes.Add("class", "Active");
                }

                e.Item.Cells[3].Text = this.GetStatusDesc(rowv["AGTSTATUS"].ToString());                
			}
		}

        /// <summary>
        /// Trims the status before the lookup; an unknown status returns an empty string, so the
        /// cell stays blank.
        /// </summary>
        private string GetStatusDesc(string Status)
        {
            string reVal = "";
            string ValKey = Status.Trim();

            if (m_htStatus.ContainsKey(ValKey))
            {
                reVal = (string)m_htStatus[ValKey];
            }

            return reVal;
        }

        private string DoBlending()
        {
            string returnMsg = "SUCC";
            string Center = CurCenter;
            string Conn = ConnectString;
            string ServerIP = this.ServerIP;
            // lst holds agent IDs, and bds holds area, primary group and second group; both are
            // separated by ';'. bds needs at least three parts, or the indexing below throws.
            string chList = (Request["lst"] != null) ? Request["lst"] : "";
            string dstList = (Request["bds"] != null) ? Request["bds"] : "";

            string[] bds = dstList.Split(';');
            string[] bls = chList.Split(';');

            string AgentIDStr = "";
            string MsgType = "MCB";
            string MsgBR = "0";
            string MsgECHO = " ";
            string Msg_rsvd = "S";
            string Msg_len = "00000";
            string MsgLine10 = "";
            string PCLESS = "";
            // Twelve spaces fill a fixed-width block in the header line.
            PCLESS = PCLESS.PadLeft(12, ' ');

            string port = System.Configuration.ConfigurationSettings.AppSettings["SVR_IN_PORT"];

            // The header line is the center, then the area, primary group and second group passed
            // to SockLib.GetStringStream with widths 2, 5 and 5, then the blank block, then the
            // agent count as two digits, so 3 agents give "03". An empty lst still splits into one
            // empty element, so the count is then "01".
            MsgLine10 = Center + SockLib.GetStringStream(bds[0],2) + SockLib.GetStringStream(bds[1],5) + SockLib.GetStringStream(bds[2],5) + PCLESS + bls.Length.ToString().PadLeft(2,'0');
            for (int i = 0; i < bls.Length; i++)
            {
                // Each agent ID is passed with width 8 and appended after the header line in list
                // order.
                AgentIDStr += SockLib.GetStringStream(bls[i],8);
            }
            AgentIDStr = MsgLine10 + AgentIDStr;
            S_PACKET sp = new S_PACKET(MsgType, MsgBR, MsgECHO, Msg_rsvd, Msg_len, " ");
            sp.NoLenData = AgentIDStr;

            // The database is updated only after SendAndClose reports success; otherwise the
            // localized send-failure text is returned and nothing is written.
            if (SockLib.SendAndClose(ServerIP, sp, port))
            {
                returnMsg = this.UpdateAgentBlendInfo(Conn, Center, bds, bls);
            }
            else
            {
                returnMsg = m_sManager.GetStringRes("Msg_Fail_SendToSvr");
            }

            return returnMsg;
        }

        private string UpdateAgentBlendInfo(string Conn, string Center, string[] Gids, string[] Agts)
        {
            string RetVal = "SUCC";
            string[] AgtArr = new string[Agts.Length];
            for (int i = 0; i < AgtArr.Length; i++)
            {
                AgtArr[i] = "@agent" + i.ToString();
            }

            string sqlstr = "UPDATE SMC_AGENT_INFO SET BLEND_CENTER_ID = @center, BLEND_AREA_CODE = @area, BLEND_PRIMARY_GID = @pgid, BLEND_SECOND_GID = @sgid WHERE AGENT_ID IN (" + string.Join(",", AgtArr) + ") ";

            SqlParameter[] sps = new SqlParameter[4 + Agts.Length];
            sps[0] = new SqlParameter("@center", Center);
            sps[1] = new SqlParameter("@area", Gids[0]);
            sps[2] = new SqlParameter("@pgid", Gids[1]);
            sps[3] = new SqlParameter("@sgid", Gids[2]);
            for (int i = 0; i < Agts.Length; i++)
            {
                sps[4 + i] = new SqlParameter(AgtArr[i], Agts[i]);
            }

            try
            {
                WFM70.Lib.WfmDbHelper.WfmExecuteNonQuery(Conn, sqlstr, sps);
            }
            catch (Exception e)
            {
                RetVal = e.Message;
            }

            return RetVal;
        }

        private void SetAgentPauseState()
        {
            string Center = CurCenter;
            string Conn = ConnectString;				

            // Break codes get a 'P' prefix so they match the AGTSTATUS values built for paused
            // agents.
            string sqlStr = "\r\nSELECT 'P'+VALUE BKEY, REMARK FROM SMC_INI\r\nWHERE SECTION = 'BREAKINFO' ORDER BY VALUE ASC ";

            m_htStatus = new Hashtable();

            using (SqlDataReader dr = WFM70.Lib.WfmDbHelper.WfmExecuteReader(Conn, sqlStr))
            {
                string keyPrefix = m_sManager.GetStringRes("Status_Break");

                while (dr.Read())
                {
                    // Hashtable.Add throws on a repeated key, so two BREAKINFO rows with the same
                    // VALUE would fail the request. Remarks are HTML-encoded because the text is
                    // written into grid cells as HTML.
                    m_htStatus.Add(dr["BKEY"].ToString(), keyPrefix + " [" + HttpUtility.HtmlEncode(dr["REMARK"].ToString()) + "]");
                }
            }

            // The W, B and S keys have no 'P' prefix, so they cannot collide with the break keys
            // added above.
            m_htStatus.Add("W", m_sManager.GetStringRes("Status_Avail"));
            m_htStatus.Add("B", m_sManager.GetStringRes("Status_Busy"));
            m_htStatus.Add("S", m_sManager.GetStringRes("Status_Wrapup"));
        }
    }
}
