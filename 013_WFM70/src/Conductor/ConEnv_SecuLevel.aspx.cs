/*
 * Renders a read-only matrix of feature codes against nine agent security levels as a raw HTML
 * table placed in ph_secuitem. On the first request, Page_Load takes the string manager, sets the
 * yes/no captions, then GetSeculevelItems reads every row of SMC_AGENT_SECULEVEL and writes one
 * table row per feature code except 003. Each level cell shows Y when the stored value is E and N
 * otherwise, and is an anchor whose id joins the feature code and the level number. On postback
 * none of these steps run, so the dynamically added table is not rebuilt.
 */
using System;
using System.Data.SqlClient;
using System.Text;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor
{
    public class ConEnv_SecuLevel : ConBasePage
    {
        protected HtmlInputHidden hd_opts;
        protected Literal ltl_enable;
        protected Literal ltl_disable;
        protected DataGrid Grd_Info;
        protected DropDownList ddl_level;
        protected Button Btn_Retrieve;
        protected PlaceHolder ph_secuitem;

        /// <summary>
        /// Assigned at the start of every Page_Load, before TranslateCaptioin uses it to look up
        /// the yes/no captions.
        /// </summary>
        private StringManager m_sManager;

        private void Page_Load(object sender, System.EventArgs e)
        {
            m_sManager = this.StrManager;

            // Captions and the table are built only on the first request; a postback skips both.
            if(!this.Page.IsPostBack)
            {
                TranslateCaptioin();
                GetSeculevelItems();
            }
        }

        /// <summary>
        /// InitializeComponent runs before base.OnInit, so Page_Load is attached to Load before the
        /// base page's own initialisation runs.
        /// </summary>
        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }

        private void InitializeComponent()
        {
            this.Load += new System.EventHandler(this.Page_Load);
        }

        #region --- Translate

        /// <summary>
        /// To put translated string into div controls or table cells
        /// </summary>
        private void TranslateCaptioin()
        {
            // The two literals receive the localised words for the Y and N values shown in the
            // table cells.
            ltl_enable.Text = m_sManager.GetStringRes("Word_Yes");
            ltl_disable.Text = m_sManager.GetStringRes("Word_No");
        }

        #endregion

        /// <summary>
        /// To get a list of security level items
        /// </summary>
        private void GetSeculevelItems()
        {
            String cs = ConnectString;
            StringBuilder sb = new StringBuilder();

            // The first header row has a description cell spanning two rows and a level cell
            // spanning nine columns. The second row numbers the levels 1 to 9, so the table has
            // ten columns in all, which matches the colspan of 10 in SetBlankBody.
            sb.Append("<table id=\"Grd_Info\" class=\"boxtb\" rules=\"all\">");
            sb.Append("<tr class=\"tbtitle\">");
            sb.Append("<td class=\"tddesc\" rowspan=\"2\">Agent Feature Modification Permissions</td>");
            sb.Append("<td colspan=\"9\">Agent Security Level</td>");
            sb.Append("</tr>");
            sb.Append("<tr class=\"tbtitle\">");
            sb.Append("<td class=\"tdlevel\">1</td>");
            sb.Append("<td class=\"tdlevel\">2</td>");
            sb.Append("<td class=\"tdlevel\">3</td>");
            sb.Append("<td class=\"tdlevel\">4</td>");
            sb.Append("<td class=\"tdlevel\">5</td>");
            sb.Append("<td class=\"tdlevel\">6</td>");
            sb.Append("<td class=\"tdlevel\">7</td>");
            sb.Append("<td class=\"tdlevel\">8</td>");
            sb.Append("<td class=\"tdlevel\">9</td>");
            sb.Append("</tr>");

            // Counts only the rows actually written, so skipped 003 rows do not count; a table
            // holding only code 003 still gets the blank row.
            int nCnt = 0;
            // ISNULL followed by CASE turns each level column into Y or N: a stored E gives Y, and
            // any other value, NULL included, gives N. For example, LEVEL_004 holding NULL comes
            // out as LEVEL4 = N.
            string sSQL = 
@"
SELECT FUNC_CODE, FUNC_DESC,
 CASE ISNULL(LEVEL_001, 'N') WHEN 'E' THEN 'Y' ELSE 'N' END LEVEL1, 
 CASE ISNULL(LEVEL_002, 'N') WHEN 'E' THEN 'Y' ELSE 'N' END LEVEL2, 
 CASE ISNULL(LEVEL_003, 'N') WHEN 'E' THEN 'Y' ELSE 'N' END LEVEL3, 
 CASE ISNULL(LEVEL_004, 'N') WHEN 'E' THEN 'Y' ELSE 'N' END LEVEL4, 
 CASE ISNULL(LEVEL_005, 'N') WHEN 'E' THEN 'Y' ELSE 'N' END LEVEL5, 
 CASE ISNULL(LEVEL_006, 'N') WHEN 'E' THEN 'Y' ELSE 'N' END LEVEL6, 
 CASE ISNULL(LEVEL_007, 'N') WHEN 'E' THEN 'Y' ELSE 'N' END LEVEL7, 
 CASE ISNULL(LEVEL_008, 'N') WHEN 'E' THEN 'Y' ELSE 'N' END LEVEL8, 
 CASE ISNULL(LEVEL_009, 'N') WHEN 'E' THEN 'Y' ELSE 'N' END LEVEL9
FROM SMC_AGENT_SECULEVEL ";
            // The using block disposes the reader once all rows have been written.
            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(cs, sSQL))
            {
                String sLevel = "";
                String sLevelDesc = "";
                while (dr.Read())
                {
                    sLevel = dr["FUNC_CODE"].ToString();
                    // ReturnCodeDesc gives an empty string for codes outside 001 to 015, and the
                    // label cell is then left blank.
                    sLevelDesc = ReturnCodeDesc(sLevel);

                    // Code 003 is left out of the table even though ReturnCodeDesc has a label for
                    // it.
                    if (!sLevel.Equals("003"))
                    {
                        sb.Append("<tr align=\"center\">");
                        sb.Append("<td align=\"left\" style=\"padding-left: 4px\">" + sLevelDesc + "</td>");
                        // The anchor id joins the feature code and the level, so feature 002 at
                        // level 3 gets id 002_3. Its text is the Y/N flag for that level.
                        sb.Append("<td><a href=\"#pnPop\" id=\"" + sLevel + "_1\">" + dr["LEVEL1"].ToString() + "</a></td>");
                        sb.Append("<td><a href=\"#pnPop\" id=\"" + sLevel + "_2\">" + dr["LEVEL2"].ToString() + "</a></td>");
                        sb.Append("<td><a href=\"#pnPop\" id=\"" + sLevel + "_3\">" + dr["LEVEL3"].ToString() + "</a></td>");
                        sb.Append("<td><a href=\"#pnPop\" id=\"" + sLevel + "_4\">" + dr["LEVEL4"].ToString() + "</a></td>");
                        sb.Append("<td><a href=\"#pnPop\" id=\"" + sLevel + "_5\">" + dr["LEVEL5"].ToString() + "</a></td>");
                        sb.Append("<td><a href=\"#pnPop\" id=\"" + sLevel + "_6\">" + dr["LEVEL6"].ToString() + "</a></td>");
                        sb.Append("<td><a href=\"#pnPop\" id=\"" + sLevel + "_7\">" + dr["LEVEL7"].ToString() + "</a></td>");
                        sb.Append("<td><a href=\"#pnPop\" id=\"" + sLevel + "_8\">" + dr["LEVEL8"].ToString() + "</a></td>");
                        sb.Append("<td><a href=\"#pnPop\" id=\"" + sLevel + "_9\">" + dr["LEVEL9"].ToString() + "</a></td>");
                        sb.Append("</tr>");

                        nCnt++;
                    }
                }
            }

            // nCnt is zero when the query returned nothing or returned only code 003.
            if(nCnt == 0)
            {
                sb.Append(this.SetBlankBody());
            }

            sb.Append("</table>");

            // The finished markup is added as one literal control, so the table exists only in
            // this request's control tree.
            LiteralControl sli = new LiteralControl(sb.ToString());
            this.ph_secuitem.Controls.Add(sli);
        }

        /// <summary>
        /// The message to return if there's no data
        /// </summary>
        /// <returns></returns>
        private string SetBlankBody()
        {
            // A colspan of 10 covers the description column plus the nine level columns of the
            // header.
            string strCon = 
@"<tr><td colspan=""10"" style=""height:28px; text-align:center;"">********** Data Not Found **********</td></tr>";
            return strCon;
        }
        
        /// <summary>
        /// Maps a three-digit feature code to its display label; any code without a case returns an
        /// empty string.
        /// </summary>
        private string ReturnCodeDesc(string LevelCode)
        {
            string sDesc = "";
            switch (LevelCode)
            {
                case "001": sDesc = "Auto Answer"; break;
                case "002": sDesc = "Auto Answer Delay"; break;
                case "003": sDesc = "Wrap-up Time"; break;
                case "004": sDesc = "Wrap-up Auto End"; break;
                case "005": sDesc = "Extend Wrap-up"; break;
                case "006": sDesc = "No-Answer Action"; break;
                case "007": sDesc = "DND"; break;
                case "008": sDesc = "Split Login"; break;
                case "009": sDesc = "Server Address"; break;
                case "010": sDesc = "Login ID"; break;
                case "011": sDesc = "Agent Station"; break;
                case "012": sDesc = "Assign Completion Code"; break;
                case "013": sDesc = "Cancel Completion Code"; break;
                case "014": sDesc = "Split Statistics"; break;
                case "015": sDesc = "Agent Statistics"; break;
            }

            return sDesc;
        }
}
}
