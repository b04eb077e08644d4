/*
 * Answers a request with a bare HTML fragment, or with an Excel download, listing one supervisor's
 * admin log entries in a date range. Page_Load binds the grid through ShowAdminLogDetail, which
 * reads its filters from the query string. It then renders the grid into a string and writes that
 * as the whole response; with toxl=xl the response headers are first switched to an Excel
 * attachment. When no rows are found, a no-data div is written instead, or an empty body when
 * exporting.
 */
using System;
using System.Text;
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
	public class axAdminLog : ConBasePage
	{
        protected System.Web.UI.WebControls.DataGrid Grid_List;	
		
		private StringManager m_sManager;

		private void Page_Load(object sender, System.EventArgs e)
		{
            m_sManager = StrManager;
            // A toxl of "xl" selects the Excel download; any other value, or none, gives an HTML
            // fragment.
            string type = (Request["toxl"] != null) ? Request["toxl"] : "";

            ShowAdminLogDetail();

            StringWriter sw = new StringWriter();
            HtmlTextWriter tw = new HtmlTextWriter(sw);

            if (Grid_List.Items.Count == 0)
            {
                if (type != "xl")
                {
                    tw.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
                }
            }
            else
            {
                // View state is turned off for the grid before it is rendered straight into the
                // writer.
                Grid_List.EnableViewState = false;

                if (type == "xl")
                {
                    this.PrepareExportToExcel();
                }

                Grid_List.RenderControl(tw);
                Response.Write(sw.ToString());
                // Response.End stops the request here, so the code after this branch only runs
                // when the grid is empty.
                Response.End();
            }

            Response.Clear();
            Response.Write(sw.ToString());			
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
            this.Grid_List.ItemDataBound += new System.Web.UI.WebControls.DataGridItemEventHandler(this.Grd_Info_ItemDataBound);
            this.Load += new System.EventHandler(this.Page_Load);
        }
		#endregion

		private void ShowAdminLogDetail()
		{
            string User = (Request["id"] != null) ? Request["id"] : "";
            string Sdt = (Request["sdt"] != null) ? Request["sdt"] : "";
            string Edt = (Request["edt"] != null) ? Request["edt"] : "";
            string LogType = (Request["wtp"] != null) ? Request["wtp"] : "";

            // A wtp of "0" means every log type, so the LOG_FLAG condition is left out of the
            // query.
            string WhereString = (LogType != "0") ? " AND A.LOG_FLAG = @wtp " : "";

            string Conn = ConnectString;
            string dtConvStyle = "103";

            // DateType picks the SQL Server CONVERT style for the date part: 103 gives dd/mm/yyyy,
            // 101 mm/dd/yyyy, 120 cut to ten characters yyyy-mm-dd, and 104 dd.mm.yyyy; any other
            // culture falls back to 103.
            switch (DateType)
            {
                case "en-au":
                    dtConvStyle = "103";
                    break;

                case "en-us":
                    dtConvStyle = "101";
                    break;

                case "ko":
                    dtConvStyle = "120";
                    break;

                case "de":
                    dtConvStyle = "104";
                    break;

                default:
                    dtConvStyle = "103";
                    break;
            }

            // sdt and edt are read with style 112 (yyyymmdd), and one day is added to edt so that
            // entries on the end date itself are included. Flags 1, 2 and 3 put [Add], [Remove]
            // and [Update] before the remark, and any other flag puts [Other]. Only rows whose
            // joined agent has AGENT_SKILL '999' are returned.
            string sqlstr = @"
SELECT CONVERT(VARCHAR(10), A.LOG_DT, {1})+'  '+CONVERT(VARCHAR, A.LOG_DT, 8) LOG_DT,
  A.AGENT_ID, A.IP_ADDR,
  CASE A.LOG_FLAG WHEN '1' THEN '[Add]' WHEN '2' THEN '[Remove]' 
    WHEN '3' THEN '[Update]' ELSE '[Other]' END +' '+A.REMARK DETAIL, 
  ISNULL(B.AGENT_NAME, 'NONE') AGENT_NAME 
FROM SMC_ADMIN_LOG A LEFT OUTER JOIN SMC_AGENT_INFO B 
  ON A.AGENT_ID = B.AGENT_ID
WHERE A.AGENT_ID = @id AND B.AGENT_SKILL = '999'
  AND (A.LOG_DT >= CONVERT(DATETIME, @sdt, 112)) AND (A.LOG_DT < CONVERT(DATETIME, @edt, 112)+1){0}  
ORDER BY A.LOG_DT DESC ";

            // {0} receives the optional log-type condition and {1} the date style; both come from
            // fixed strings, while request values stay in parameters.
            sqlstr = string.Format(sqlstr, WhereString, dtConvStyle);

            SqlParameter[] sps = {
									 new SqlParameter("@id", User),
									 new SqlParameter("@sdt", Sdt),
									 new SqlParameter("@edt", Edt),
									 new SqlParameter("@wtp", LogType)
								 };

            using (DataSet ds = WFM70.Lib.WfmDbHelper.WfmExecuteDataset(Conn, sqlstr, sps))
            {
                Grid_List.DataSource = ds.Tables[0].DefaultView;
                Grid_List.DataBind();
            }
        }

        /// <summary>
        /// Only the first three header cells get texts here; the other cells keep the headers from
        /// the markup.
        /// </summary>
        private void Grd_Info_ItemDataBound(object sender, DataGridItemEventArgs e)
		{
			if (e.Item.ItemType == ListItemType.Header)
			{                
                e.Item.Cells[0].Text = m_sManager.GetStringRes("Word_Date");
                e.Item.Cells[1].Text = "IP Address";
                e.Item.Cells[2].Text = m_sManager.GetStringRes("Word_DetailDesc");
            }
		}

        /// <summary>
        /// Clear runs before the style block is written, so earlier output is dropped and only the
        /// style block and the grid rendered afterwards go into the Supervisor_Login_History.xls
        /// attachment.
        /// </summary>
        private void PrepareExportToExcel()
        {
            Response.ContentType = "application/vnd.ms-excel";
            Response.AddHeader("content-disposition", string.Format("attachment;filename={0}.xls", "Supervisor_Login_History"));
            Response.ContentEncoding = Encoding.UTF8;
            Response.Charset = "UTF-8";
            Response.Clear();

            Response.Write("<style> " +
                                 "table { font-size:9.0pt;" +
                                        "font-weight:400;" +
                                        "font-style:normal;" +
                                        "font-family:verdana; }" +
                           "</style>");
        }
	}
}
