/*
 * Returns a bare HTML fragment holding one of three call-trace grids, picked by the "tp" query
 * value: "i" lists calls by caller-number prefix and date range, "p" lists processing records for
 * one call id, and any other value lists the queue log for one call id. Each Show method builds
 * SQL with string.Format, runs it through WfmDbHelper and binds the result to its grid. The grid's
 * ItemDataBound handler then localizes the headers and rewrites cells. Initial rows link on with
 * tp=p and processing rows with tp=q, so the client drills down through goP and goQ. Page_Load
 * renders the chosen grid to a string and ends the response with it.
 */
using System;

namespace WFM70.Conductor
{
	public class axCall_Trace : ConBasePage
	{
		protected System.Web.UI.WebControls.DataGrid Init_Grid;
		protected System.Web.UI.WebControls.DataGrid Proce_Grid;
		protected System.Web.UI.WebControls.DataGrid Queue_Grid;

		/// <summary>
		/// Set at the start of Page_Load, before any Show method runs, because the ItemDataBound
		/// handlers and both Conv methods use it during DataBind.
		/// </summary>
		WFM70.Lib.StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// A missing tp becomes an empty string, which falls through to the queue branch.
			string sTP = (Request["tp"] != null) ? Request["tp"] : "";
			string sHTML = "";
			m_sManager = this.StrManager;
			System.Web.UI.WebControls.DataGrid oGrid = null;

			if(sTP == "i")
			{
				ShowInitialList();
				oGrid = Init_Grid;
			}
			else if(sTP == "p")
			{
				ShowProcessingList();
				oGrid = Proce_Grid;
			}
			else
			{
				ShowQueuingList();
				oGrid = Queue_Grid;
			}

			System.IO.StringWriter oWriter = new System.IO.StringWriter();
			System.Web.UI.HtmlTextWriter oHWriter = new System.Web.UI.HtmlTextWriter(oWriter);
            // An empty grid is replaced by a noList div with the localized Msg_NoData text instead
            // of being rendered.
            if (oGrid.Items.Count == 0)
            {
                oHWriter.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
            }
            else
            {
                oGrid.RenderControl(oHWriter);
            }
			sHTML	= oWriter.ToString();

			// Clear drops whatever the page had buffered and End stops further processing, so the
			// client receives only the grid fragment.
			Response.Clear();
			Response.Write(sHTML);
			Response.End();
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			// Handlers, including Load, are wired here before base.OnInit, so they are attached
			// before the page raises Load.
			InitializeComponent();
			base.OnInit(e);
		}
		
		private void InitializeComponent()
		{    
			this.Queue_Grid.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Queue_Grid_ItemDataBound);
			this.Proce_Grid.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Proce_Grid_ItemDataBound);
			this.Init_Grid.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Init_Grid_ItemDataBound);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		/// <summary>
		/// Doubles each single quote so the value stays inside the quoted literals of the queries;
		/// for example O'Neil becomes O''Neil, and null becomes an empty string.
		/// </summary>
		private static string SqlQuote(string value)
		{
			return (value == null) ? "" : value.Replace("'", "''");
		}

		private void ShowInitialList()
		{
			// Here id is a caller-number prefix used in LIKE '{3}%', so an empty id matches every
			// caller number.
			string sKey		= (Request["id"]   != null) ? Request["id"]   : "";
			string sSTime	= (Request["sdt"]  != null) ? Request["sdt"]  : "";
			string sETime	= (Request["edt"]  != null) ? Request["edt"]  : "";
			string sConn	= this.ConnectString;
			string sCenter	= this.CurCenter;
			// The page's DateType chooses the CONVERT style code put into the query's date
			// placeholder; en-au and any unlisted culture both get 103.
			string sDateType = "103";
			switch (this.DateType) 
			{
				case "en-au"	: sDateType = "103"; break;
				case "en-us"	: sDateType = "101"; break;
				case "ko"		: sDateType = "120"; break;
				case "de"		: sDateType = "104"; break;
				default		: sDateType = "103"; break;
			}
			
			// SORT_DT keeps the raw datetime for ordering because SVC_DT is replaced by a
			// formatted string. Adding 1 to the parsed end date takes in the whole end day. B1 is
			// the group row whose SECOND_GID is '*****' and B2 the exact subgroup, so FULLGNAME
			// reads area / group / subgroup. Calls with no matching group or area row are dropped
			// by the joins.
			string sSql	=	@"
SELECT A.*, 
 C.AREA_NAME+' / '+B1.GROUP_NAME+' / '+B2.GROUP_NAME FULLGNAME, 
 B2.GROUP_NAME SHORTGNAME
FROM
(
 SELECT CALL_UNI_ID, SVC_DT SORT_DT,
  CONVERT(VARCHAR(10), SVC_DT, {4})+'  '+CONVERT(VARCHAR, SVC_DT, 8) SVC_DT,
  ANI_INFO, 
  CASE CUST_ID1 WHEN 'NONE' THEN '' WHEN '*****' THEN '' ELSE CUST_ID1 END CUST_ID1,   
  AREA_CODE, PRIMARY_GID, SECOND_GID, 
  CALL_TYPE, 
  CONVERT(VARCHAR(10), AGT_CTIME, {4})+'  '+CONVERT(VARCHAR, AGT_CTIME, 8) AGT_CTIME,
  CONVERT(VARCHAR, USE_STIME, 108) USE_STIME
 FROM SMC_VMS_CALL_LOG
 WHERE CENTER_ID = '{0}' AND (SVC_DT >= CONVERT(datetime, '{1}', 112)) AND (SVC_DT < CONVERT(datetime, '{2}', 112)+1)
  AND ANI_INFO LIKE '{3}%' 
) A, SMC_AGENT_GROUP_INFO B1, SMC_AGENT_GROUP_INFO B2, SMC_AREA_CODE_INFO C 
WHERE (A.PRIMARY_GID = B1.PRIMARY_GID AND B1.SECOND_GID = '*****') 
 AND (A.PRIMARY_GID = B2.PRIMARY_GID AND A.SECOND_GID = B2.SECOND_GID) 
 AND A.AREA_CODE = C.AREA_CODE
ORDER BY A.SORT_DT DESC ";
			// Placeholders are center, start date, end date, number prefix and date style, in that
			// order.
			sSql = string.Format(sSql, sCenter, SqlQuote(sSTime), SqlQuote(sETime), SqlQuote(sKey), sDateType );
			
			using (System.Data.DataSet ds = Lib.WfmDbHelper.WfmExecuteDataset(sConn, sSql)) 
			{
				Init_Grid.DataSource = ds.Tables[0].DefaultView;
				Init_Grid.DataBind();
			}
		}

		/// <summary>
		/// Cells 2 and 3 of the header get fixed English text and the rest come from string
		/// resources. Each data row's date becomes a link carrying CALL_UNI_ID with tp=p, and its
		/// onclick calls goP and returns false, so the browser does not follow the href. Cell 4 is
		/// taken from the row's CALL_TYPE through ConvCallType, and cell 5 gets the full group path
		/// as a tooltip.
		/// </summary>
		private void Init_Grid_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			if( e.Item.ItemType == System.Web.UI.WebControls.ListItemType.Header )
			{
				e.Item.Cells[0].Text = m_sManager.GetStringRes("Word_Date");
				e.Item.Cells[1].Text = m_sManager.GetStringRes("Word_TelNo");
                e.Item.Cells[2].Text = "Received";
				e.Item.Cells[3].Text = "Talk Time";
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Word_Result");
                e.Item.Cells[5].Text = m_sManager.GetStringRes("Word_Group");
			}
			else if ( 
				(e.Item.ItemType == System.Web.UI.WebControls.ListItemType.Item) 
				|| (e.Item.ItemType == System.Web.UI.WebControls.ListItemType.AlternatingItem) )
			{
				System.Data.DataRowView drv = (System.Data.DataRowView)e.Item.DataItem;
                e.Item.Cells[0].Text = "<a href=\"?tp=p&id=" + drv["CALL_UNI_ID"].ToString() + "\" onclick=\"goP(this);return false;\">" + drv["SVC_DT"].ToString() + "</a>";
                e.Item.Cells[4].Text = ConvCallType(drv["CALL_TYPE"].ToString());
                e.Item.Cells[5].Attributes.Add("title", drv["FULLGNAME"].ToString());
			}
		}

		private void ShowProcessingList() 
		{
			// Here id is an exact CALL_UNI_ID, normally the one carried by a link from the initial
			// list.
			string sKey			= (Request["id"]   != null) ? Request["id"]   : "";
			string sConn		= this.ConnectString;
			string sCenter		= this.CurCenter;
			string sDateType = "103";
			switch (this.DateType) 
			{
				case "en-au"	: sDateType = "103"; break;
				case "en-us"	: sDateType = "101"; break;
				case "ko"		: sDateType = "120"; break;
				case "de"		: sDateType = "104"; break;
				default		: sDateType = "103"; break;
			}
			
			// USETIME is the disconnect time minus the connect time, formatted as a time of day.
			// The outer join to SMC_AGENT_INFO on center and agent id adds the agent name and
			// drops rows without a matching agent.
			string sSql		= @"
SELECT X.SHORTGNAME, X.FULLGNAME, X.CALL_MODE, X.CONNECT_DT, X.CALL_UNI_ID, X.DISCONNECT_DT, 
 Y.AGENT_NAME, X.USETIME
FROM ( 
 SELECT A.CENTER_ID, A.AREA_CODE, A.PRIMARY_GID, A.SECOND_GID, A.AGENT_ID, 
  C.AREA_NAME+' / '+B1.GROUP_NAME+' / '+B2.GROUP_NAME FULLGNAME, B2.GROUP_NAME SHORTGNAME,
  A.CALL_MODE, A.CALL_UNI_ID, 
  CONVERT(VARCHAR, (A.DISCONNECT_DT - A.CONNECT_DT), 108) USETIME,
  CONVERT(VARCHAR(10), A.CONNECT_DT, {2})+'  '+CONVERT(VARCHAR, A.CONNECT_DT, 8) CONNECT_DT, 
  CONVERT(VARCHAR(10), A.DISCONNECT_DT, {2})+'  '+CONVERT(VARCHAR, A.DISCONNECT_DT, 8) DISCONNECT_DT
 FROM SMC_CALL_MASTER A, SMC_AGENT_GROUP_INFO B1, SMC_AGENT_GROUP_INFO B2, SMC_AREA_CODE_INFO C 
 WHERE A.CENTER_ID = '{0}' AND A.CALL_UNI_ID = '{1}' 
  AND (A.PRIMARY_GID = B1.PRIMARY_GID AND B1.SECOND_GID = '*****' ) 
  AND (A.PRIMARY_GID = B2.PRIMARY_GID AND A.SECOND_GID = B2.SECOND_GID) 
  AND A.AREA_CODE = C.AREA_CODE 
) X, SMC_AGENT_INFO Y 
WHERE X.CENTER_ID=Y.CENTER_ID AND X.AGENT_ID = Y.AGENT_ID 
ORDER BY X.CONNECT_DT DESC ";
			sSql = string.Format( sSql, sCenter, SqlQuote(sKey), sDateType );
			
			using (System.Data.DataSet ds = Lib.WfmDbHelper.WfmExecuteDataset(sConn, sSql)) 
			{
				Proce_Grid.DataSource = ds.Tables[0].DefaultView;
				Proce_Grid.DataBind();
			}
		}

		/// <summary>
		/// Rows link on with tp=q and goQ, carrying the same CALL_UNI_ID to the queue view.
		/// </summary>
		private void Proce_Grid_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			if( e.Item.ItemType == System.Web.UI.WebControls.ListItemType.Header )
			{
				e.Item.Cells[0].Text = m_sManager.GetStringRes("Word_StartTime");
                e.Item.Cells[1].Text = m_sManager.GetStringRes("Word_EndTime");
				e.Item.Cells[2].Text = "Talk Time";
				e.Item.Cells[3].Text = m_sManager.GetStringRes("Word_CallType");
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Agent_Name");
				e.Item.Cells[5].Text = m_sManager.GetStringRes("Word_Group");
			}
			else if ( 
				(e.Item.ItemType == System.Web.UI.WebControls.ListItemType.Item) 
				|| (e.Item.ItemType == System.Web.UI.WebControls.ListItemType.AlternatingItem) )
			{
				System.Data.DataRowView drv = (System.Data.DataRowView)e.Item.DataItem;
                e.Item.Cells[0].Text = "<a href=\"?tp=q&id=" + drv["CALL_UNI_ID"].ToString() + "\" onclick=\"goQ(this);return false;\">" + drv["CONNECT_DT"].ToString() + "</a>";
                e.Item.Cells[5].Attributes.Add("title", drv["FULLGNAME"].ToString());
                // Cell 3 is converted from the text it already holds, so that column must render
                // the raw answer code for ConvAnsType to match.
                e.Item.Cells[3].Text = ConvAnsType(e.Item.Cells[3].Text);
			}
		}

		private void ShowQueuingList() 
		{
			// Looks up the same call id as the processing view, but in the VMS call log.
			string sKey			= (Request["id"]   != null) ? Request["id"]   : "";
			string sConn		= this.ConnectString;
			string sCenter		= this.CurCenter;
			string sDateType = "103";
			switch (this.DateType) 
			{
				case "en-au"	: sDateType = "103"; break;
				case "en-us"	: sDateType = "101"; break;
				case "ko"		: sDateType = "120"; break;
				case "de"		: sDateType = "104"; break;
				default		: sDateType = "103"; break;
			}
			
			// The same group and area joins as the initial list build FULLGNAME and SHORTGNAME.
			string sSql		= @"
SELECT CALL_UNI_ID, 
 CONVERT(VARCHAR(10), SVC_DT, {2})+'  '+CONVERT(VARCHAR, SVC_DT, 8) SVC_DT,
 A.ANI_INFO, 
 CASE A.CUST_ID1 WHEN 'NONE' THEN '' WHEN '*****' THEN '' ELSE A.CUST_ID1 END CUST_ID1, 
 A.AREA_CODE, A.PRIMARY_GID, A.SECOND_GID,
 C.AREA_NAME+' / '+B1.GROUP_NAME+' / '+B2.GROUP_NAME FULLGNAME, B2.GROUP_NAME SHORTGNAME,
 A.CALL_TYPE, 
 CONVERT(VARCHAR(10), A.AGT_CTIME, {2})+'  '+CONVERT(VARCHAR, A.AGT_CTIME, 8) AGT_CTIME,
 CONVERT(VARCHAR, A.USE_STIME, 108) USE_STIME, 
 A.CALL_UNI_ID 
FROM SMC_VMS_CALL_LOG A, SMC_AGENT_GROUP_INFO B1, SMC_AGENT_GROUP_INFO B2, SMC_AREA_CODE_INFO C 
WHERE A.CENTER_ID = '{0}' AND A.CALL_UNI_ID = '{1}' 
 AND (A.PRIMARY_GID = B1.PRIMARY_GID AND B1.SECOND_GID = '*****' ) 
 AND (A.PRIMARY_GID = B2.PRIMARY_GID AND A.SECOND_GID = B2.SECOND_GID) 
 AND A.AREA_CODE = C.AREA_CODE 						
ORDER BY SVC_DT DESC ";
			sSql = string.Format( sSql, sCenter, SqlQuote(sKey), sDateType );
			
			using (System.Data.DataSet ds = Lib.WfmDbHelper.WfmExecuteDataset(sConn, sSql)) 
			{
				Queue_Grid.DataSource = ds.Tables[0].DefaultView;
				Queue_Grid.DataBind();
			}
		}

		/// <summary>
		/// Headers match the initial list. Data rows add no link, and only cell 4 is converted,
		/// from its own current text.
		/// </summary>
		private void Queue_Grid_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e)
		{
			if( e.Item.ItemType == System.Web.UI.WebControls.ListItemType.Header )
			{
				e.Item.Cells[0].Text = m_sManager.GetStringRes("Word_Date");
				e.Item.Cells[1].Text = m_sManager.GetStringRes("Word_TelNo");
                e.Item.Cells[2].Text = "Received";
				e.Item.Cells[3].Text = "Talk Time";
				e.Item.Cells[4].Text = m_sManager.GetStringRes("Word_Result");
				e.Item.Cells[5].Text = m_sManager.GetStringRes("Word_Group");
			}
			else if ( 
				(e.Item.ItemType == System.Web.UI.WebControls.ListItemType.Item) 
				|| (e.Item.ItemType == System.Web.UI.WebControls.ListItemType.AlternatingItem) )
			{
                e.Item.Cells[4].Text = ConvCallType(e.Item.Cells[4].Text);
			}
		}

		/// <summary>
		/// Maps an answer code to a resource key and looks it up. For example "61" gives the text
		/// for Call_Answered, while an unlisted code passes an empty key to GetStringRes.
		/// </summary>
		private string ConvAnsType(string type)
		{
			string sRet = "";
			switch(type) 
			{
				case "61": sRet = "Call_Answered";          break;
				case "64": sRet = "Call_NoAnsDiscon";       break;
				case "67": sRet = "Call_DisconnInTime";     break;
				case "69": sRet = "CallType_Consult";       break;
				case "76": sRet = "CallType_GroupXferAns";  break;
			}			
			return m_sManager.GetStringRes(sRet);
		}

		/// <summary>
		/// Returns localized text for each listed code. "2" returns the literal "Fax", "5" and "9"
		/// share the abandoned text, and any unlisted code returns an empty string, which leaves
		/// the cell blank.
		/// </summary>
		private string ConvCallType(string type)
		{
			string sRet = "";			
			switch(type) 
			{
				case "1":  sRet = m_sManager.GetStringRes("CallType_NoReq");         break;
				case "2":  sRet = "Fax";                                              break;
				case "3":  sRet = m_sManager.GetStringRes("Call_Connected");         break;
				case "4":  sRet = m_sManager.GetStringRes("CallType_Callback");      break;
				case "5":  
				case "9":  sRet = m_sManager.GetStringRes("Call_Abandoned");         break;
				case "A":  sRet = m_sManager.GetStringRes("CallType_GroupXferAns");  break;
				case "B":  sRet = m_sManager.GetStringRes("CallType_GroupXferAban"); break;
				case "C":  sRet = m_sManager.GetStringRes("CallType_RmtAns");        break;
				case "D":  sRet = m_sManager.GetStringRes("CallType_RmtAban");       break;
			}			
			return sRet;
		}
	}
}
