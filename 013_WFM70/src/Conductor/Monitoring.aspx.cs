/*
 * Shows a tree of splits and a chart of today's hourly call counts, both built on the first
 * request. DrawChart queries the per-hour AGT_CNT and ABD_CNT totals and renders them as a PNG
 * with the chart component. It keeps the image bytes in session state under a fresh GUID and
 * points the image at a handler URL that carries the same GUID.
 */
using System;
namespace WFM70.Conductor
{
    using System.Web;
    using System.Web.UI.WebControls;
    using System.Web.UI.HtmlControls;
    using System.Data.SqlClient;
    using WFM70.Lib;

    /// <summary>
    /// Monitoring에 대한 요약 설명입니다.
    /// </summary>
    public class Monitoring : ConBasePage
    {
        protected System.Web.UI.HtmlControls.HtmlImage imgChart;
        protected WFM70.Conductor.UserContorl.FolderTree uftList;

        private void Page_Load(object sender, System.EventArgs e)
        {
            if (!IsPostBack)
            {
                // The splits whose agents AxGroupAgt lists (it takes area;group;split).
                uftList.DbConnStr = ConnectString;
                // The connection string has to be set before the tree is built.
                uftList.BuildSplitTree();
                DrawChart();
            }
        }

        #region 웹 폼 디자이너에서 생성한 코드
        protected override void OnInit(EventArgs e)
        {
            //
            // CODEGEN: 이 호출은 ASP.NET 웹 폼 디자이너에 필요합니다.
            //
            InitializeComponent();
            base.OnInit(e);
        }

        /// <summary>
        ///		디자이너 지원에 필요한 메서드입니다.
        ///		이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
        /// </summary>
        private void InitializeComponent()
        {
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion

        /// <summary>
        /// Does nothing when today has no rows, which leaves imgChart as the markup defines it.
        /// </summary>
        private void DrawChart()
        {
            string cs = ConnectString;
            string sql = @"
SELECT SVC_HH DH,
 --(SUM(ISNULL(AGT_CNT,0)) + SUM(ISNULL(ABD_CNT,0)) + SUM(ISNULL(BAK_CNT,0)) + SUM(ISNULL(VMS_XFER_CNT,0))) ACD_TOTAL,
 (SUM(ISNULL(AGT_CNT,0)) + SUM(ISNULL(ABD_CNT,0))) AGT_REQUEST,
 --SUM(ISNULL(VMS_XFER_CNT,0)) VMS_XFER_CNT,
 --SUM(ISNULL(BAK_CNT,0)) BAK_CNT,
 SUM(ISNULL(AGT_CNT,0)) AGT_CNT,
 SUM(ISNULL(ABD_CNT,0)) ABD_CNT
 --SUM(ISNULL(GT_AGT_CNT,0)) GT_AGT_CNT,
 --SUM(ISNULL(GT_ABD_CNT,0)) GT_ABD_CNT,
 --SUM(ISNULL(OVF_CNT,0)) OVF_CNT,
FROM SMC_VMS_CALL_MONI
WHERE SVC_DT = CONVERT(DATETIME, '{0}')
GROUP BY SVC_HH ORDER BY SVC_HH ";

            // Today's date in yyyyMMdd form becomes the SVC_DT filter value.
            sql = String.Format(sql, DateTime.Now.ToString("yyyyMMdd"));

            string agtCnt = "";
            string abdCnt = "";
            string x_arx = "";

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(cs, sql))
            {
                string x = "";

                // Each row appends its hour and counts, each followed by a tab. Rows (9,5,1) and
                // (10,7,0) give x_arx "9\t10\t", agtCnt "5\t7\t" and abdCnt "1\t0\t". The three
                // strings stay aligned position by position.
                while (dr.Read())
                {
                    x = dr["DH"].ToString();
                    x_arx += x + "\t";
                    agtCnt += dr["AGT_CNT"].ToString() + "\t";
                    abdCnt += dr["ABD_CNT"].ToString() + "\t";
                }
            }

            // An empty category string means the query returned no rows.
            if (x_arx.Length > 0)
            {
                OWC11.ChartSpace cspLines = new OWC11.ChartSpaceClass();

                OWC11.ChChart chart = cspLines.Charts.Add(0);

                chart.Type = (OWC11.ChartChartTypeEnum)52;
                chart.SetData(OWC11.ChartDimensionsEnum.chDimCategories, -1, x_arx);

                // Series 0 holds the AGT_CNT values and series 1 the ABD_CNT values, both plotted
                // over the hour categories.
                OWC11.ChSeries srs1 = chart.SeriesCollection.Add(0);
                srs1.SetData(OWC11.ChartDimensionsEnum.chDimValues, -1, agtCnt);

                OWC11.ChSeries srs2 = chart.SeriesCollection.Add(1);
                srs2.SetData(OWC11.ChartDimensionsEnum.chDimValues, -1, abdCnt);

                // The image is rendered at 500 by 300 pixels.
                byte[] myArray = (byte[])cspLines.GetPicture("png", 500, 300);

                // generate guid
                string key = System.Guid.NewGuid().ToString();
                // store into session
                Session[key] = myArray;

                // assign handler url + guid query string
                imgChart.Src = "~/Lib/OWC_Handler.ashx?" + key;
            }  
        }

    }
}
