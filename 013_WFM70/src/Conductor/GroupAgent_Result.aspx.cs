/*
 * Shows today's activity summary for the agent given in the aid query parameter. On the first
 * request, Retrieve_Data runs a two-statement batch: the agent's name in the current center, then
 * that agent's totals for today from SMC_AGENT_ACTUAL_MONI, with every sum defaulted to 0. It
 * fills the labels with login time, inbound call count, combined outbound call count, busy time,
 * wait time and wrap-up time, formatting the times with TimeNotation as hours:minutes:seconds. It
 * then points Img_Chart at a pie chart URL built from the wait, busy and wrap-up values.
 */
using System;
using System.Data.SqlClient;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

using WFM70.Lib;


namespace WFM70.Conductor
{
    public class GroupAgent_Result : ConBasePage
    {
        protected Label Lbl_BusyCnt;
        protected Label Lbl_Login;
        protected Label Lbl_EndReady;
        protected Label Lbl_WaitTime;
        protected Label Lbl_BusyTime;
        protected Label Lbl_BusyCnt2;
        protected System.Web.UI.WebControls.Image Img_Chart;
        protected Literal Literal_ErrMsg;
        protected HtmlGenericControl pageTitle;
        protected Literal ltl_title;

        private StringManager m_sManager;

        private void Page_Load(object sender, System.EventArgs e)
        {
            m_sManager = this.StrManager;

            if (!this.Page.IsPostBack)
            {
                // A missing aid becomes an empty string. The name query then matches nothing and
                // the title is left unset, while the totals come back as zeros.
                string aid = this.Request["aid"] != null ? this.Request["aid"] : "";

                Retrieve_Data(aid);
            }
        }

        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }

        private void InitializeComponent()
        {
            this.Load += new System.EventHandler(this.Page_Load);
        }

        private void Retrieve_Data(string agtid)
        {
            String curCenter = this.CurCenter;
            String cs = this.ConnectString;

            string strBusyCnt1 = "";
            string strObCnt1 = "";
            string strObCnt3 = "";
            string strObCnt6 = "";
            string strObCnt7 = "";
            string strBusyTime1 = "";
            string strObTime1 = "";
            string strObTime3 = "";
            string strObTime6 = "";
            string strObTime7 = "";
            string strLoginTime = "";
            int nBusyTime = 0;
            string strWaitTime = "";
            string strSaveTime = "";

            // {0} is the center and {1} the agent id. Style 126 cut to ten characters leaves only
            // the date, so WORK_DT is compared with today's date at midnight. The second SELECT
            // aggregates without GROUP BY, so it returns exactly one row even when no data exists.
            string sql =
@"
SELECT AGENT_NAME FROM SMC_AGENT_INFO
WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}' ;

SELECT ISNULL(SUM(IB_CALL_CNT1), 0) CNT1, ISNULL(SUM(OB_CALL_CNT1), 0) OBCNT1, 
 ISNULL(SUM(OB_CALL_CNT3), 0) OBCNT3, ISNULL(SUM(OB_CALL_CNT6), 0) OBCNT6, ISNULL(SUM(OB_CALL_CNT7), 0) OBCNT7, 
 ISNULL(SUM(BUSY_TIME61), 0) IBTIME1, ISNULL(SUM(BUSY_TIME81), 0) OBTIME1, ISNULL(SUM(BUSY_TIME83), 0) OBTIME3, 
 ISNULL(SUM(BUSY_TIME86), 0) OBTIME6, ISNULL(SUM(BUSY_TIME87), 0) OBTIME7, 
 ISNULL(SUM(LOGIN_TIME), 0) LOGINTIME, ISNULL(SUM(WAIT_TIME), 0) WAITTIME, ISNULL(SUM(SAVE_TIME), 0) SAVETIME 
FROM SMC_AGENT_ACTUAL_MONI 
WHERE CENTER_ID = '{0}' AND AGENT_ID = '{1}'
 AND WORK_DT = CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 126)) ";

            // Single quotes in the agent id are doubled before it is placed inside the quoted SQL
            // literal; the center value is inserted as it is.
            sql = string.Format(sql, curCenter, agtid.Replace("'", "''"));

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(cs, sql))
            {
                if (dr.Read())
                {
                    // The title is the agent name followed by the id in brackets, and the same
                    // text is copied into ltl_title.
                    this.pageTitle.InnerText = string.Format("{0} [{1}]", dr["AGENT_NAME"].ToString(), agtid);
                    this.ltl_title.Text = this.pageTitle.InnerText;
                }

                // Moves to the totals result set, whether or not the name query returned a row.
                dr.NextResult();

                if (dr.Read())
                {
                    strBusyCnt1 = dr["CNT1"].ToString();
                    strObCnt1 = dr["OBCNT1"].ToString();
                    strObCnt3 = dr["OBCNT3"].ToString();
                    strObCnt6 = dr["OBCNT6"].ToString();
                    strObCnt7 = dr["OBCNT7"].ToString();

                    strBusyTime1 = dr["IBTIME1"].ToString();
                    strObTime1 = dr["OBTIME1"].ToString();
                    strObTime3 = dr["OBTIME3"].ToString();
                    strObTime6 = dr["OBTIME6"].ToString();
                    strObTime7 = dr["OBTIME7"].ToString();

                    strLoginTime = dr["LOGINTIME"].ToString();
                    strWaitTime = dr["WAITTIME"].ToString();
                    strSaveTime = dr["SAVETIME"].ToString();
                }

                // Because the aggregate row always exists and ISNULL replaces NULL with 0, these
                // strings hold numbers by this point. TimeNotation treats the value as seconds.
                Lbl_Login.Text = this.TimeNotation(int.Parse(strLoginTime));
                Lbl_BusyCnt.Text = strBusyCnt1;

                // The outbound count adds call types 1, 3, 6 and 7. For example, 2 + 0 + 1 + 3
                // gives 6.
                int nOBCntTotal = int.Parse(strObCnt1) + int.Parse(strObCnt3) + int.Parse(strObCnt6) + int.Parse(strObCnt7);
                Lbl_BusyCnt2.Text = nOBCntTotal.ToString();

                int nOBTimeTotal = int.Parse(strObTime1) + int.Parse(strObTime3) + int.Parse(strObTime6) + int.Parse(strObTime7);
                int nBusyTime1 = int.Parse(strBusyTime1);
                // Busy time is inbound busy time plus the four outbound busy times. For example,
                // 600 inbound and 300 outbound give 900, shown as 00:15:00.
                nBusyTime = nOBTimeTotal + nBusyTime1;

                Lbl_BusyTime.Text = this.TimeNotation(nBusyTime);
                Lbl_WaitTime.Text = this.TimeNotation(int.Parse(strWaitTime));
                Lbl_EndReady.Text = this.TimeNotation(int.Parse(strSaveTime));
            }

            //Image Chart
            this.Img_Chart.ImageUrl = "../Lib/Chart.aspx?type=pie3d&width=" + Img_Chart.Width.Value.ToString() +
                "&height=" + Img_Chart.Height.Value.ToString() +
"&title=&dinlegend=f&legendcnt=3" +
    "&l0label=" + Trans_Conv("Time_Wait") + "&l1label=" + Trans_Conv("Agent_TalkTime") + "&l2label=" + Trans_Conv("Status_Wrapup") +
    "&l0color=Blue&l1color=Lime&l2color=Yellow&seriescnt=1" +
    "&s0l0=" + strWaitTime.ToString() + "&s0l1=" + nBusyTime.ToString() + "&s0l2=" + strSaveTime.ToString() +
    "&depth=0.04";

        }

        /// <summary>
        /// Time format
        /// </summary>
        /// <param name="nTime"></param>
        /// <returns></returns>
        private string TimeNotation(int nTime)
        {
            // Splits seconds into hours, minutes and seconds; 3725 gives 01:02:05. Hours do not
            // wrap at 24, so 90000 gives 25:00:00.
            return string.Format("{0:00}:{1:00}:{2:00}", (nTime / 3600), ((nTime % 3600) / 60), ((nTime % 3600) % 60));
        }
        /// <summary>
        /// Looks up sKey through the string manager set in Page_Load; it is used for the chart
        /// legend labels.
        /// </summary>
        public string Trans_Conv(string sKey)
        {
            return m_sManager.GetStringRes(sKey);
        }
    }
}
