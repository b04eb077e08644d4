/*
 * Lets the user assign completion codes to an agent group. On the first request Page_Load hands
 * the connection string to the FolderTree control and builds its tree, binds Save to the client
 * function cSave, sets the caption, and renders the code list. GetGroupCodeList groups codes under
 * their ** header rows as checkbox lists, each checkbox id being the code pair joined by ;.
 * Btn_Save_Click reads the selected group from ViewState, deletes that group's existing codes,
 * calls SaveResultCode only if the delete succeeded, and then rebuilds the list.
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
    public class GroupRlt_Code_Assign : ConBasePage
    {
        protected Button Btn_Save;
        protected HtmlGenericControl dv_codes;
        protected WFM70.Conductor.UserContorl.FolderTree uftList;

        private StringManager m_sManager;

        private void Page_Load(object sender, System.EventArgs e)
        {
            m_sManager = this.StrManager;
            
            if(!this.Page.IsPostBack)
            {
                this.uftList.DbConnStr = this.ConnectString;
                this.uftList.BuildSplitTree();

                this.Btn_Save.Attributes.Add("onclick", "cSave(); return false;");

                TranslateCaptioin();
                GetGroupCodeList();
            }
        }

        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }

        private void InitializeComponent()
        {
            this.Btn_Save.Click += new System.EventHandler(this.Btn_Save_Click);
            this.Load += new System.EventHandler(this.Page_Load);
        }

        #region --- Translate

        /// <summary>
        /// To put translated string into div controls or table cells
        /// </summary>
        private void TranslateCaptioin()
        {
            Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");
        }

        #endregion
        #region --- Saves Functions

        /// <summary>
        /// To assign codes to group
        /// </summary>
        private void Btn_Save_Click(object sender, System.EventArgs e)
        {
            // The stored value has the form area;primary;second, for example 01;10;20. The default
            // ;; splits into three empty strings, so index 2 exists and the length check skips the
            // save.
            string sGid = this.ViewState["CurSelNode"] != null ? (string)this.ViewState["CurSelNode"] : ";;";
            string[] sGids = sGid.Split(';');

            if (sGids[2].Length > 0)
            {
                // New codes are written only after the old ones have been removed, so a failed
                // delete leaves the group's current codes as they were.
                if (this.DeleteOldCodes(sGids[0], sGids[1], sGids[2]))
                {
                    this.SaveResultCode(sGids[0], sGids[1], sGids[2]);
                }
            }

            // The list is rebuilt after every save attempt, whether or not anything was written.
            GetGroupCodeList();
        }

        private bool DeleteOldCodes(string area, string pgid, string sgid)
        {
            bool bResult = false;
            String cs = this.ConnectString;
            String center = this.CurCenter;

            // Quotes in the three group ids are doubled before they go inside the quoted SQL
            // literals; the center value is inserted as it is.
            string sSQL = string.Format(
@"
DELETE SMC_GROUP_RESULT_CODE 
WHERE CENTER_ID='{0}' AND AREA_CODE='{1}' AND PRIMARY_GID='{2}' AND SECOND_GID='{3}'
", center, area.Replace("'", "''"), pgid.Replace("'", "''"), sgid.Replace("'", "''"));

            // Any exception from the delete is swallowed and reported only as false.
            try
            {
                WfmDbHelper.WfmExecuteNonQuery(cs, sSQL);
                bResult = true;
            }
            catch
            {
                bResult = false;
            }

            return bResult;
        }
        private void SaveResultCode(string area, string pgid, string sgid)
        {

            string sCodes = "";
            if (sCodes == "")
            {
                return;
            }

            string center = this.CurCenter;
            String cs = this.ConnectString;

            // Codes joined by ^ become a quoted IN list. For example, 01;AA^01;BB gives
            // '01;AA','01;BB', which is matched against RESULT_CODE1 and RESULT_CODE2 joined by ;.
            string[] gids = sCodes.Split('^');
            for (int i = 0; i < gids.Length; i++)
            {
                gids[i] = string.Format("'{0}'", gids[i]);
            }
            string ids = string.Join(",", gids);

            // Copies each matching code definition into the group's assignment table with USE_CHK
            // set to Y.
            string sSQL = string.Format(
@"
INSERT INTO SMC_GROUP_RESULT_CODE (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, RESULT_CODE1, RESULT_CODE2, USE_CHK)
SELECT '{0}' CENTER, '{1}' AREA, '{2}' PGRP, '{3}' SGRP, RESULT_CODE1, RESULT_CODE2, 'Y' UCHK
FROM SMC_GROUP_RESULT_CODE_INFO WHERE RESULT_CODE1+';'+RESULT_CODE2 IN ({4})"
, center, area, pgid, sgid, ids);

            WfmDbHelper.WfmExecuteNonQuery(cs, sSQL);
        }

        #endregion

        #region --- Show list

        /// <summary>
        /// To build tree structure for completion code list
        /// </summary>
        private void GetGroupCodeList()
        {
            string cs = this.ConnectString;
            string center = this.CurCenter;

            // The loop needs each group's ** header row to come before that group's item rows in
            // this ordering. GID joins the two codes with ; to form the checkbox id.
            string sSQL = @"
SELECT CODE_DESC, RESULT_CODE1 C1, RESULT_CODE2 C2, RESULT_CODE1+';'+RESULT_CODE2 GID
FROM SMC_GROUP_RESULT_CODE_INFO WHERE USE_CHK = 'Y'
ORDER BY RESULT_CODE1 ASC, RESULT_CODE2 ASC ";

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(cs, sSQL))
            {
                // bOpen tells whether a group box is still open. nRow is -1 until the first header
                // is seen, and after that it counts the items under the current header.
                bool bOpen = false;
                string gId = "";
                int nRow = -1;

                StringBuilder sb = new StringBuilder();

                string groupTag = "<div class=\"codebox\"><div class=\"header\">{0}</div><ul>";
                string itemTag = "<li><input id=\"{0}\" type=\"checkbox\" />{1}</li>";

                while (dr.Read())
                {
                    gId = dr["GID"].ToString();
                    // A header row closes the previous box, adding a no codes item if that box got
                    // no items, and then opens a new box for its own description.
                    if (dr["C2"].ToString() == "**")
                    {
                        if (bOpen == true)
                        {
                            if (nRow == 0)
                            {
                                sb.Append("<li>no codes</li>");
                            }
                            sb.Append("</ul></div>");
                            bOpen = false;
                        }

                        sb.Append(string.Format(groupTag, HttpUtility.HtmlEncode(dr["CODE_DESC"].ToString())));
                        nRow = 0;
                        bOpen = true;
                    }
                    else
                    {
                        // Descriptions are HTML-encoded, and the GID is used as the checkbox id.
                        sb.Append(string.Format(itemTag, gId, HttpUtility.HtmlEncode(dr["CODE_DESC"].ToString())));
                        nRow++;
                    }
                }

                // nRow of 0 means the last header had no items; -1 means no header was read at
                // all; otherwise an open box is closed. For example, header A with two items
                // followed by header B with none gives B a no codes item.
                if (nRow == 0) { sb.Append("<li>no codes</li></ul></div>"); }
                else if (nRow == -1) { sb.Append("<div class=\"noList\">There are no completion codes</div>"); }
                else if (bOpen) { sb.Append("</ul></div>"); }

                this.dv_codes.InnerHtml = sb.ToString();
            }
        }

        #endregion
    }
}
