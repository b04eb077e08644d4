/*
 * Builds a read-only list of configuration parameters for the current center and prepares the
 * inputs used to edit one of them. Each request first reads the IVR type from the license table,
 * then fills the keyword captions and the sorted set of keywords this IVR type may show. On first
 * load it fills the key dropdown from both, reads parameter rows from three tables, turns each row
 * into HTML and writes the list as a tree into a placeholder. m_sIvrType, m_htOptDesc and
 * m_slOptValue are shared state set in that order, and each later step reads what the earlier ones
 * left. With IVR type "0", showing the list also writes the default group into the agent-group row
 * whose SECOND_GID is IVROFGID.
 */
namespace WFM70.Conductor {
    using System;
    using System.Web;
    using System.Web.UI;
    using System.Web.UI.WebControls;
    using System.Web.UI.HtmlControls;
    using System.Text;
    using System.Collections;
    using System.Data.SqlClient;
    using WFM70.Lib;

    
    /// <summary>
    ///		ICR_Info 的摘要描述。
    /// </summary>
	public class ICR_Info : ConBasePage
    {
        #region "本頁面使用之內部變數"
        /// <summary>
        /// Second group id of the agent-group row that holds the IVR overflow settings;
        /// ShowSysParamsList selects that row by it, and ChangeQOvfSetting repeats the same value
        /// literally in its WHERE clause, so the two must stay equal.
        /// </summary>
        const string IVROFGID = "00000";
        const string IVROFGNAME = "IVR waiting";
        protected System.Web.UI.WebControls.Literal Literal_Msg;
        protected System.Web.UI.WebControls.Button Btn_Save;
        protected System.Web.UI.WebControls.Label Label3;
        protected System.Web.UI.WebControls.Label Label4;
        /// <summary>
        /// IVR type; the "1" initializer is replaced by SetRouteTypes on every request, and the
        /// values "0" and "2" decide which keywords, route options and server list appear.
        /// </summary>
        private string m_sIvrType = "1";

        protected System.Web.UI.WebControls.TextBox tb_sysip;
        protected System.Web.UI.WebControls.DropDownList ddl_sysip;
        protected System.Web.UI.WebControls.DropDownList ddl_key;
        protected System.Web.UI.WebControls.TextBox tb_val;
        protected System.Web.UI.WebControls.DropDownList ddl_value;
        protected System.Web.UI.HtmlControls.HtmlGenericControl lb_unit;
        protected System.Web.UI.HtmlControls.HtmlGenericControl remark;
        protected System.Web.UI.WebControls.TextBox tb_oftrg;
        protected System.Web.UI.WebControls.TextBox tb_desc;
        protected System.Web.UI.WebControls.DropDownList ddl_priority;
        protected System.Web.UI.WebControls.DropDownList ddl_oftp;
        protected System.Web.UI.HtmlControls.HtmlInputHidden hd_oftrg;
        protected System.Web.UI.WebControls.CheckBox chk_use;
        
        private StringManager m_sManager;
		protected System.Web.UI.WebControls.DropDownList ddl_1Route;
		protected System.Web.UI.WebControls.DropDownList ddl_2Route;
		protected System.Web.UI.WebControls.DropDownList ddl_3Route;
		protected System.Web.UI.WebControls.DropDownList ddl_node;
		protected System.Web.UI.HtmlControls.HtmlInputHidden hd_ivrtp;
        protected System.Web.UI.WebControls.PlaceHolder phList;
        /// <summary>
        /// Keyword to rendered HTML. It is a SortedList so keys come out in sort order, which keeps
        /// BREAKTYPE1 to BREAKTYPE8 next to each other for PresentOptList. An empty value means no
        /// row was read for that keyword.
        /// </summary>
        private SortedList m_slOptValue;
        /// <summary>
        /// Keyword to display caption; it also holds keywords not registered in m_slOptValue.
        /// </summary>
        private Hashtable m_htOptDesc;
        #endregion

        #region "Web Form 設計工具產生的程式碼"
        override protected void OnInit(EventArgs e)
        {
            //
            // 設計工具所需的呼叫。
            //
            InitializeComponent();
            base.OnInit(e);
        }
		
        /// <summary>
        ///		此為設計工具支援所必須的方法 - 請勿使用程式碼編輯器修改
        ///		這個方法的內容。
        /// </summary>
        private void InitializeComponent()
        {    
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion

        #region "本頁面使用之表單 Load 事件處理常式"
        private void Page_Load(object sender, System.EventArgs e)
        {
            //  在此加入使用者程式碼以初始化網頁
            Literal_Msg.Text = "";
            // RegOptDesc and TranslateCaptioin read captions through m_sManager, so it must be
            // assigned before them.
            m_sManager = StrManager;

            // Must run before RegOptDesc and RegOptList, because both read m_sIvrType, which this
            // call sets.
            SetRouteTypes();

            // Both tables are rebuilt on every request, postbacks included, since page fields do
            // not carry over between requests.
            RegOptDesc();
            RegOptList();

            if (!IsPostBack)
            {
                if (m_sIvrType == "2")
                {
                    InitIVRSvrList();
                }

                // InitOptList needs both tables filled, and ShowSysParamsList renders from the
                // ddl_key items it adds, so this order matters.
                InitOptList();

                TranslateCaptioin();
                ShowSysParamsList();
                
                // Returning false from the click script stops the button's own postback, leaving
                // saving to the client function cSave.
                Btn_Save.Attributes.Add("onclick", "cSave(); return false;");
            }
        }

        /// <summary>
        /// Fills ddl_sysip with a "-" entry followed by one item per IVR device row, showing
        /// CODE_DESC and using REMARK1 as the value; called only for IVR type "2".
        /// </summary>
        private void InitIVRSvrList()
        {
            string Center = CurCenter;
            string SQL = @"
SELECT CODE_DESC SVRNAME, REMARK1 IPADDR 
FROM SMC_DEVICE_INFO WHERE MAJOR_CD = 'IVR' ";

            ddl_sysip.Items.Add(new ListItem("-", "-"));

            using (SqlDataReader Reader = WfmDbHelper.WfmExecuteReader(ConnectString, SQL))
            {
                ListItem item = null;
                while (Reader.Read())
                {
                    item = new ListItem();
                    item.Text = Reader["SVRNAME"].ToString();
                    item.Value = Reader["IPADDR"].ToString();
                    ddl_sysip.Items.Add(item);
                }
            }
        }

        /// <summary>
        /// Reads all parameter rows, stores the HTML for each registered keyword in m_slOptValue,
        /// then calls PresentOptList to output them in ddl_key order.
        /// </summary>
        private void ShowSysParamsList()
        {
            string Center = CurCenter;
            string Conn = ConnectString;
            // Three sources merged into KEYWORD, VALUE, USECHK and REMARK: SMC_INI rows for the
            // center minus two keywords, with usechk C shown as Local; the overflow row of the
            // IVROFGID group, packed as state^target in VALUE and max queue time;table id in
            // REMARK; and trunk line rows with TEL_NO '9999' as NON_TRK_ROUTE with the PBX number
            // in REMARK.
            string sSQL = @"
SELECT X.* FROM
(
SELECT SECTION, KEYWORD, 
 CASE USECHK WHEN 'C' THEN 'Local' ELSE USECHK END USECHK, 
 CAST(VALUE AS VARCHAR(20)) VALUE, REMARK FROM SMC_INI 
WHERE CENTER_ID = '{0}' AND KEYWORD NOT IN ('CUSTRESERVED', 'RESERVEAGENT')
UNION 
SELECT 'IVROVERFLOW' SECTION, 'IVROVERFLOW' KEYWORD, USE_CHK USECHK,
 CASE WAIT_STATE WHEN 'G' THEN (WAIT_STATE+'^'+WAIT_AREA_CODE+':'+WAIT_PRIMARY_GID+':'+WAIT_SECOND_GID)
   ELSE (WAIT_STATE+'^'+WAIT_DEST_TEL) END VALUE,
 CAST(WAIT_MAX_QUEUE_TIME AS VARCHAR(3))+';'+TABLE_ID REMARK
FROM SMC_AGENT_GROUP_INFO
WHERE CENTER_ID = '{0}' AND SECOND_GID = '{1}'
UNION
SELECT 'NON_TRK_ROUTE' SECTION, 'NON_TRK_ROUTE' KEYWORD, 
 CASE DEVICE_STATE WHEN 'A' THEN 'Y' ELSE 'N' END USE_CHK, 
 TRUNK_ROUTING_TYPE AS VALUE, CONVERT(VARCHAR, PBX_NO) AS REMARK
FROM SMC_LINE_INFO
WHERE USE_TYPE = 'TRK' AND TEL_NO = '9999'
) X ORDER BY KEYWORD ASC ";

            // {0} is the current center and {1} the overflow group id.
            sSQL = string.Format(sSQL, Center, IVROFGID);

            // Ids handed to ChangeQOvfSetting. ";;" remains when no DEFAULTGROUP value longer than
            // 13 characters is read, and it then splits into three empty strings.
            string sDGidList = ";;";

            string sKey, sValue, sUse;
            string sRenderAgs = " avail";
            // {0} keyword and {3} optional node parameter form the link query, {2} is the avail or
            // unavail CSS class and {1} the caption; e.g. NON_TRK_ROUTE with REMARK 3 links to
            // ?key=NON_TRK_ROUTE&node=3.
            string sItemFmt = @"<a href=""?key={0}{3}"" class=""{2}"">{1}</a>";
            string sItemArea = "";
            string sOptDesc = "";
            string sRemark, sNode;
            string sRenderData;
            string sGName;
            using (SqlDataReader Reader = WfmDbHelper.WfmExecuteReader(Conn, sSQL))
            {
                sKey = "";
                sValue = "";
                sRemark = "";
                sUse = "";
                sRenderAgs = " avail";
                sItemArea = "";
                sRenderData = "";
                sGName = "";

                while (Reader.Read())
                {
                    sRenderData = "";
                    sOptDesc = "";
                    sKey = Reader["KEYWORD"].ToString();
                    sValue = Reader["VALUE"].ToString();
                    sUse = Reader["USECHK"].ToString();
                    sRemark = Reader["REMARK"].ToString();
                    // Only an exact "Y" marks the entry available; "N", "Local" or any other value
                    // renders as unavail.
                    sRenderAgs = (sUse.Equals("Y")) ? "avail" : "unavail";
                    if (sKey == "NON_TRK_ROUTE")
                    {
                        sNode = "&node=" + sRemark;
                    }
                    else
                    {
                        sNode = "";
                    }

                    // A keyword without a caption still renders, with empty link text.
                    if (m_htOptDesc.ContainsKey(sKey))
                    {
                        sOptDesc = (string)m_htOptDesc[sKey];
                    }

                    sItemArea = string.Format(sItemFmt,
                        sKey, sOptDesc, sRenderAgs, sNode);

                    if (sKey == "AUTOANSWER")
                    {
                        // VALUE holds milliseconds, matching the 500 to 2000 choices of
                        // SetAutoanswerValue: "2500" shows as 2.5 sec. 0 is passed as the default
                        // argument.
                        double dSecs = WfmLib.StrToDoubleDef(sValue, 0) / 1000;
                        sRenderData = sItemArea + "<span>: " + dSecs + " sec</span>"
                            + @"<span class=""usechk"">" + sUse + "</span>";
                    }
                    else if (sKey.IndexOf("BREAKTYPE") != -1)
                    {
                        // Break types render as table rows, not list items, because PresentOptList
                        // places them inside one shared table; the caption comes from the keyword
                        // (BREAKTYPE3 becomes Break Type 3) and REMARK is shown instead of VALUE.
                        sRenderData = @"<tr><td class=""" + sRenderAgs
                            + @""">"
                            + @"<a href=""?key=" + sKey + @""">"
                            + sKey.Replace("BREAKTYPE", "Break Type ") + "</a></td>"
                            + "<td>: " + sRemark + "</td>"
                            + @"<td class=""usechk"">" + sUse + "</td></tr>";
                    }
                    else if (sKey == "DEFAULTGROUP")
                    {
                        sGName = "";
                        // The three substrings need at least 14 characters; e.g. "0123456789ABCD"
                        // gives "23;45678;9ABCD", which becomes both the id list for
                        // ChangeQOvfSetting and the group name lookup key. Shorter values show an
                        // empty name.
                        if (sValue.Length > 13)
                        {
                            sGName = string.Format("{0};{1};{2}",
                                sValue.Substring(2, 2), sValue.Substring(4, 5), sValue.Substring(9, 5));
                            sDGidList = sGName;
                            sGName = GroupCach.GetLastGroupName(Center, sGName);
                        }
                        sRenderData = sItemArea + "<span>: " + sGName + "</span>"
                            + @"<span class=""usechk"">" + sUse + "</span>";
                    }
                    else if (sKey == "EMERGENCYRECORD" && m_sIvrType == "2")
                    {
                        sRenderData = sItemArea + "<span>: " + sRemark + " (" + sValue + ")</span>"
                            + @"<span class=""usechk"">" + sUse + "</span>";
                    }
                    else if (sKey == "IVROVERFLOW" && m_sIvrType != "0")
                    {
                        sGName = GetIVROfGroup(Center, sValue);

                        // REMARK here is max queue time;table id. A missing separator is replaced
                        // by ";" so the split always yields at least two parts and OvfTS[1] can be
                        // read. E.g. "60;V" shows 60 sec and Queue Msg.; any other second part
                        // shows Greeting Msg.
                        if (sRemark.Length == 0 || sRemark.IndexOf(";") < 0)
                        {
                            sRemark = ";";
                        }
                        string[] OvfTS = sRemark.Split(';');
                        string sMsgType = (OvfTS[1] == "V") ? "Queue Msg." : "Greeting Msg.";
                        // This entry uses its own nested table instead of the span and usechk pair
                        // used elsewhere, so its use flag is not shown.
                        sRenderData = sItemArea + string.Format(
                            @"<div class=""NodeData""><table>" +
                                @"<tr><td> - {0}</td></tr>" +
                                @"<tr><td> - Max. Queue Time: {1} sec</td></tr>"
                                + @"<tr><td> - Priority: {2}</td></tr></table></div>",
                                    sGName, OvfTS[0], sMsgType);
                    }
                    else if (sKey == "NON_TRK_ROUTE")
                    {
                        sRenderData = sItemArea + "<span>: " + ReturnRouteRule(sValue) + "</span>"
                            + @"<span class=""usechk"">" + sUse + "</span>";
                    }
                    else
                    {
                        sRenderData = sItemArea + "<span>: " + sValue + "</span>"
                            + @"<span class=""usechk"">" + sUse + "</span>";
                    }

                    // Rows whose keyword is not registered for this IVR type are dropped here; a
                    // later row with the same keyword overwrites an earlier one.
                    if (m_slOptValue.ContainsKey(sKey))
                    {
                        m_slOptValue[sKey] = sRenderData;
                    }
                }
            }

            PresentOptList();

            // With IVR type "0" no overflow entry is listed; instead the overflow group row is
            // overwritten from the default group each time this list is built.
            if (m_sIvrType == "0")
            {
                ChangeQOvfSetting(sDGidList);
            }
        }

        /// <summary>
        /// Turns state^target into a label. Fewer than two parts gives "Overflow: -". State G with
        /// colon-separated ids becomes state S, and the ids, joined by ";", are looked up as a
        /// group name. Other states show the target as stored, e.g. "T^100" gives "[T] 100".
        /// </summary>
        private string GetIVROfGroup(string Center, string OfTarget)
        {
            string[] Ovf = OfTarget.Split('^');
            string sGroup;

            if (Ovf.Length < 2)
            {
                return "<span>Overflow: -</span>";
            }

            if (Ovf[0] == "G")
            {
                Ovf[0] = "S";
                sGroup = Ovf[1].Replace(":", ";");
                Ovf[1] = GroupCach.GetLastGroupName(Center, sGroup);
            }
            
            return string.Format("<span>Overflow: [{0}] {1}</span>", Ovf[0], Ovf[1]);
        }

        /// <summary>
        /// Selects the item whose value equals key and leaves the list unchanged when no item
        /// matches.
        /// </summary>
        private void SetRbtlListIndex(RadioButtonList list, string key)
        {
            if (list.Items.FindByValue(key) != null)
            {
                list.Items.FindByValue(key).Selected = true;
            }
        }

        /// <summary>
        /// ddl_oftp must already hold at least two items from the markup, or the indexers throw.
        /// </summary>
        private void TranslateCaptioin()
        {
            Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");
            chk_use.Text = m_sManager.GetStringRes("Word_Use");
            ddl_oftp.Items[0].Text = m_sManager.GetStringRes("Word_Group");
            ddl_oftp.Items[1].Text = m_sManager.GetStringRes("Word_TelNo");
        }

        #endregion

        #region "本頁面使用之內部 Function"

        /// <summary>
        /// Sets the unit text beside the value input by keyword; any other keyword clears it, so a
        /// unit from an earlier keyword does not remain.
        /// </summary>
        private void SetUnitCap(string keyword)
        {
            if (keyword.Equals("OUTBOUNDPREFIXNO") || keyword.Equals("AREA_CODE"))
            {
                lb_unit.InnerText = "[04]";
            }
            else if (keyword.Equals("VIPCUSTLEVEL") || keyword.Equals("SUPERVISOR_NUM"))
            {
                lb_unit.InnerText = "sec";
            }
            else
            {
                lb_unit.InnerText = "";
            }
        }

        /// <summary>
        /// Prepares the edit inputs for one keyword: resets the read-only, enabled and remark state
        /// on each call, then fills ddl_value with the choice range for that keyword.
        /// </summary>
        private void SetValueList(string Keyword)
        {
            SetUnitCap(Keyword);

            tb_desc.ReadOnly = false;
            chk_use.Enabled = true;
            remark.InnerText = m_sManager.GetStringRes("Msg_Remark");
            // These keywords cannot pick from ddl_value.
            ddl_value.Enabled = !(Keyword == "EMERGENCYRECORD" || Keyword == "DATEROUTE" ||
                Keyword == "DEFAULTGROUP" || Keyword == "OUTBOUNDPREFIXNO" || 
                Keyword == "RESERVEAGENT" || Keyword == "CC_ALLOC_NOTIF");

            // A prefix test, so BREAKTYPE1 to BREAKTYPE8 all come here; returning early skips the
            // switch.
            if (Keyword.IndexOf("BREAKTYPE") == 0)
            {
                SetBreaktypeValue(Keyword);
                return;
            }

            switch (Keyword)
            {
                case "DEFAULTGROUP":
                    // The default group is forced on and locked with a read-only description;
                    // ddl_value stays disabled and keeps whatever items it already had.
                    tb_desc.ReadOnly = true;
                    chk_use.Checked = true;
                    chk_use.Enabled = false;
                    remark.InnerText = m_sManager.GetStringRes("SysParam_DefaultGroup");
                    break;

                case "VIPCUSTLEVEL":
                    SetVipcustlevelValue();
                    break;

                case "INOUTIDLETIME":
                    SetInoutidletimeValue();
                    break;

                case "AUTOANSWER":
                    SetAutoanswerValue();
                    break;

                case "IVROVERFLOW":
                    remark.InnerText = m_sManager.GetStringRes("Word_Target");
                    SetIVRMaxWaitTimeValue();
                    break;

                case "NO_ANSWER_DISCONNECT":
                    SetNoAnsDisconValue();
                    break;

                // Any keyword not listed, DATEROUTE for example, gets the generic range, passing 1
                // and 10 to FillIntValues.
                default:
                    WfmLib.FillIntValues(ddl_value, 1, 10, false);
                    break;
            }
        }

        /// <summary>
        /// Fills 33 choices: 0 to 10 by 1, 15 to 60 by 5, then 70 to 180 by 10.
        /// </summary>
        private void SetShortcallserviceValue()
        {
            ListItem item = null;
            string sValue = "";
            int IntValue = 0;

            ddl_value .Items.Clear(); 
            for(int i=0; i<11; i++)
            {
                IntValue = i;
                sValue = i.ToString();
                item = new ListItem (sValue,sValue);
                ddl_value.Items.Add(item);
            }

            for(int i=1; i<11; i++)
            {
                IntValue = i*5+10;
                sValue = IntValue.ToString();
                item = new ListItem (sValue, sValue);
                ddl_value.Items.Add(item);
            }

            for(int i=1; i<13; i++)
            {
                IntValue = i*10+60;
                sValue = IntValue.ToString();
                item = new ListItem (sValue, sValue);
                ddl_value.Items.Add(item);
            }
        }

        /// <summary>
        /// 16 choices from 500 to 2000 in steps of 100, in the milliseconds that ShowSysParamsList
        /// divides by 1000.
        /// </summary>
        private void SetAutoanswerValue()
        {
            ListItem item = null;
            string sValue = "";
            int iTemValue = 0;
            ddl_value.Items.Clear();

            for (int i = 0; i < 16; i++)
            {
                iTemValue = i * 100 + 500;
                sValue = iTemValue.ToString();
                item = new ListItem(sValue, sValue);
                ddl_value.Items.Add(item);
            }
        }

        /// <summary>
        /// 40 choices: 15 to 300 by 15, then 330 to 900 by 30.
        /// </summary>
        private void SetIVRMaxWaitTimeValue()
        {
            ListItem item = null;
            string sValue = "";
            int IntValue = 0;
            ddl_value.Items.Clear();

            for (int i = 1; i < 21; i++)
            {
                IntValue = i * 15;
                sValue = IntValue.ToString();
                item = new ListItem(sValue, sValue);
                ddl_value.Items.Add(item);
            }

            for (int i = 1; i < 21; i++)
            {
                IntValue = i * 30 + 300;
                sValue = IntValue.ToString();
                item = new ListItem(sValue, sValue);
                ddl_value.Items.Add(item);
            }
        }

        private void SetVipcustlevelValue()
        {
            WfmLib.FillIntValues(ddl_value, 1, 10, false);
        }

        /// <summary>
        /// 43 choices: 10 to 30 by 1, then 40 to 250 by 10.
        /// </summary>
        private void SetNoAnsDisconValue()
        {
            ListItem item = null;
            string sValue = "";
            int IntValue = 0;
            ddl_value.Items.Clear();

            for (int i = 10; i < 31; i++)
            {
                sValue = i.ToString();
                item = new ListItem(sValue, sValue);
                ddl_value.Items.Add(item);
            }

            for (int i = 4; i < 26; i++)
            {
                IntValue = i * 10;
                sValue = IntValue.ToString();
                item = new ListItem(sValue, sValue);
                ddl_value.Items.Add(item);
            }
        }

        /// <summary>
        /// 24 choices: 5 to 60 by 5, then 70 to 180 by 10.
        /// </summary>
        private void SetInoutidletimeValue()
        {
            ListItem item = null;
            string sValue = "";
            int IntValue = 0;
            ddl_value.Items.Clear();

            for (int i = 1; i < 13; i++)
            {
                IntValue = i * 5;
                sValue = IntValue.ToString();
                item = new ListItem(sValue, sValue);
                ddl_value.Items.Add(item);
            }

            for (int i = 1; i < 13; i++)
            {
                IntValue = i * 10 + 60;
                sValue = IntValue.ToString();
                item = new ListItem(sValue, sValue);
                ddl_value.Items.Add(item);
            }
        }

        /// <summary>
        /// The last character of the keyword picks the item: BREAKTYPE3 gives sTi("3", 1) - 1,
        /// index 2, and the list is then locked. Only one character is read, so this relies on
        /// single-digit suffixes.
        /// </summary>
        private void SetBreaktypeValue(string keyword)
        {
            WfmLib.FillIntValues(ddl_value, 1, 9, false);

            string sEnd = keyword.Substring(keyword.Length - 1, 1);
            ddl_value.SelectedIndex = WfmLib.sTi(sEnd, 1) - 1;
            ddl_value.Enabled = false;
        }

        private string ReturnRouteRule(string RouteValue)
        {
            string[] RouteArr;
            string sItemValue;
            int iArrLength;
            string sRouteValue;

            sRouteValue = RouteValue.Replace("-", "");
            if (m_sIvrType != "2")
            {
                sRouteValue = sRouteValue.Replace("I", "");
            }
            iArrLength = sRouteValue.Length;

            if (iArrLength == 0)
            {
                return "";
            }

            RouteArr = new string[iArrLength];

            for (int i = 0; i < iArrLength; i++)
            {
                sItemValue = sRouteValue[i].ToString();
                switch(sItemValue)
                {
                    case "I":
                        sItemValue = "IVR";
                        break;
                    case "D":
                        sItemValue = "DID";
                        break;
                    case "A":
                        sItemValue = "CLI";
                        break;
                }
                RouteArr[i] = sItemValue;
            }
            return string.Join(" -> ", RouteArr);
        }

        /// <summary>
        /// Reads the IVR type from the first license row, or "0" when there is none, stores it in
        /// m_sIvrType and hd_ivrtp, and rebuilds the three route dropdowns on every request.
        /// </summary>
        private void SetRouteTypes()
        {
            DropDownList[] ddlRoutes ={ddl_1Route, ddl_2Route, ddl_3Route};
            string conn = ConnectString;
            // ISNULL makes a row with no type read as "0" too.
            string sql = @"SELECT ISNULL(IVR_TYPE, '0') IVRTYPE FROM SMC_LICENSE_INFO ";

            string IvrType = "0";

            using (SqlDataReader reader = WfmDbHelper.WfmExecuteReader(conn, sql))
            {
                if (reader.Read())
                {
                    IvrType = reader["IVRTYPE"].ToString();
                }
            }

            m_sIvrType = IvrType;
            this.hd_ivrtp.Value = IvrType;
            ListItem Litem = null;

            foreach (DropDownList ddl in ddlRoutes)
            {
                ddl.Items.Clear();

                if (IvrType == "2")
                {
                    Litem = new ListItem("IVR", "I");
                    ddl.Items.Add(Litem);
                }
                Litem = new ListItem("DID", "D");
                ddl.Items.Add(Litem);
                Litem = new ListItem("CLI", "A");
                ddl.Items.Add(Litem);
            }

            // Only the second and third steps get a "-" choice, so only they can be left empty.
            ddl_2Route.Items.Insert(0, new ListItem("-", "-"));
            ddl_3Route.Items.Insert(0, new ListItem("-", "-"));

            ddl_3Route.Visible = (IvrType == "2");
        }
        #region "Queue Msg. Overflow"
        /// <summary>
        /// Copies three default-group ids into the wait target of the overflow group row and sets
        /// state S with max queue time 0. Returns "SUCC", the exception message on failure, or ""
        /// when fewer than three parts are given.
        /// </summary>
        private string ChangeQOvfSetting(string WGid)
        {
            string sMsg = "SUCC";
            string Center = CurCenter;
            string Conn = ConnectString;
            string[] SVs = WGid.Split(';');
            string sSql;

            if (SVs.Length < 3)
            {
                return "";
            }

            sSql = @"
UPDATE SMC_AGENT_GROUP_INFO 
  SET WAIT_CENTER_ID = '{0}', WAIT_AREA_CODE = '{1}', WAIT_PRIMARY_GID = '{2}', WAIT_SECOND_GID = '{3}',
  WAIT_MAX_QUEUE_TIME = '0', WAIT_STATE = 'S'
WHERE CENTER_ID = '{0}' AND SECOND_GID = '00000' ";

            // {0} is the center id, used both as the wait center and in the WHERE clause.
            sSql = string.Format(sSql, Center, SVs[0], SVs[1], SVs[2]);

            try
            {
                WfmDbHelper.WfmExecuteNonQuery(Conn, sSql);
            }
            catch (Exception ex)
            {
                sMsg = ex.Message;
            }

            return sMsg;
        }
        #endregion
        #endregion

        /// <summary>
        /// 註冊可設定值的項目清單
        /// </summary>
        private void RegOptList()
        {
            // Rebuilt each request from m_sIvrType, so SetRouteTypes must run first:
            // EMERGENCYRECORD and VIPCUSTLEVEL are added only for type "2", IVROVERFLOW for any
            // type but "0".
            if (m_slOptValue == null)
            {
                m_slOptValue = new SortedList();
            }
            // Clearing first keeps a repeated call from failing on a duplicate key in Add.
            m_slOptValue.Clear();

            m_slOptValue.Add("AUTOANSWER", "");
            m_slOptValue.Add("BREAKTYPE1", "");
            m_slOptValue.Add("BREAKTYPE2", "");
            m_slOptValue.Add("BREAKTYPE3", "");
            m_slOptValue.Add("BREAKTYPE4", "");
            m_slOptValue.Add("BREAKTYPE5", "");
            m_slOptValue.Add("BREAKTYPE6", "");
            m_slOptValue.Add("BREAKTYPE7", "");
            m_slOptValue.Add("BREAKTYPE8", "");
            m_slOptValue.Add("DEFAULTGROUP", "");
            if (m_sIvrType == "2")
            {
                m_slOptValue.Add("EMERGENCYRECORD", "");
            }
            if (m_sIvrType != "0")
            {
                m_slOptValue.Add("IVROVERFLOW", "");
            }
            if (m_sIvrType == "2")
            {
                m_slOptValue.Add("VIPCUSTLEVEL", "");
            }
            m_slOptValue.Add("SUPERVISOR_NUM", "");
            m_slOptValue.Add("NON_TRK_ROUTE", "");
        }

        /// <summary>
        /// 初始化 設定值清單
        /// </summary>
        private void InitOptList()
        {
            // Adds a ddl_key item for each registered keyword that also has a caption, in sorted
            // key order; a keyword without a caption is neither selectable nor listed by
            // PresentOptList.
            ListItem item = null;
            foreach (object key in m_slOptValue.Keys)
            {
                if (m_htOptDesc.ContainsKey(key))
                {
                    item = new ListItem();
                    item.Text = (string)m_htOptDesc[key];
                    item.Value = (string)key;
                    ddl_key.Items.Add(item);
                }
            }
        }
        /// <summary>
        /// Captions for every keyword that can be edited or listed, mostly from string resources.
        /// IVROVERFLOW gets one only when the type is not "0". Needs m_sManager and m_sIvrType set
        /// beforehand.
        /// </summary>
        private void RegOptDesc()
        {
            if (m_htOptDesc == null)
            {
                m_htOptDesc = new Hashtable();
            }
            // Hashtable.Add throws on a duplicate key, so the table is emptied before refilling.
            m_htOptDesc.Clear();

            m_htOptDesc.Add("AUTOANSWER", m_sManager.GetStringRes("SysParam_AutoAnsTime"));
            m_htOptDesc.Add("BREAKTYPE1", "Break Type 1");
            m_htOptDesc.Add("BREAKTYPE2", "Break Type 2");
            m_htOptDesc.Add("BREAKTYPE3", "Break Type 3");
            m_htOptDesc.Add("BREAKTYPE4", "Break Type 4");
            m_htOptDesc.Add("BREAKTYPE5", "Break Type 5");
            m_htOptDesc.Add("BREAKTYPE6", "Break Type 6");
            m_htOptDesc.Add("BREAKTYPE7", "Break Type 7");
            m_htOptDesc.Add("BREAKTYPE8", "Break Type 8");
            m_htOptDesc.Add("CC_ALLOC_NOTIF", "Callback Notification");
            m_htOptDesc.Add("DATEROUTE", m_sManager.GetStringRes("SysParam_DayDateRoute"));
            m_htOptDesc.Add("DEFAULTGROUP", m_sManager.GetStringRes("SysParam_DefaultGroup"));
            m_htOptDesc.Add("EMERGENCYRECORD", m_sManager.GetStringRes("SysParam_EmergencyRecord"));
            m_htOptDesc.Add("INOUTIDLETIME", m_sManager.GetStringRes("SysParam_InOutIdleTime"));
            if (m_sIvrType != "0")
            {
                m_htOptDesc.Add("IVROVERFLOW", "Queue Message Setup");
            }
            m_htOptDesc.Add("VIPCUSTLEVEL", m_sManager.GetStringRes("SysParam_VIPCustLevel"));
            m_htOptDesc.Add("SUPERVISOR_NUM", "Supervisor Number");
            m_htOptDesc.Add("NON_TRK_ROUTE", "Non-Trunk Routing");
            m_htOptDesc.Add("NO_ANSWER_DISCONNECT", m_sManager.GetStringRes("SysParam_NoAnsRecallTime"));
        }

        /// <summary>
        /// Writes one list item per ddl_key item in its order: unset keywords as an unavail link
        /// with N, set ones as their stored HTML. The break types are grouped under one Break Types
        /// item whose table opens at BREAKTYPE1 and closes at BREAKTYPE8, so the markup pairs up
        /// only when both have rendered values.
        /// </summary>
        private void PresentOptList()
        {
            StringBuilder stb = new StringBuilder();
            stb.Append(@"<ul id=""dhtmlTree"">");
            int iItemCnt = 0;
            string sKey = "";
            string sValue = "";
            foreach (ListItem item in this.ddl_key.Items)
            {
                sKey = item.Value;
                sValue = "";
                if (m_slOptValue.ContainsKey(sKey))
                {
                    sValue = (string)m_slOptValue[sKey];
                }

                if (sValue.Length == 0)
                {
                    stb.Append(@"<li class=""leaf""><a href=""?key=" + sKey
                        + @""" class=""unavail"">" + item.Text + @"</a><span>:</span>"
                        + @"<span class=""usechk"">N</span></li>");
                }
                else
                {
                    if (sKey.IndexOf("BREAKTYPE") == -1)
                    {
                        stb.Append(@"<li class=""leaf"">" + sValue + "</li>");
                    }
                    else
                    {
                        if (sKey == "BREAKTYPE1")
                        {
                            stb.Append(@"<li class=""leaf"">Break Types");
                            stb.Append(@"<div class=""NodeData""><table>");
                        }

                        stb.Append(sValue);

                        if (sKey == "BREAKTYPE8")
                        {
                            stb.Append("</table></div></li>");
                        }
                    }
                    iItemCnt++;
                }
            }

            // Only set entries are counted, so when none were read "No data found" follows the
            // unavail links.
            if (iItemCnt == 0)
            {
                stb.Append(@"<li>No data found</li>");
            }
            
            stb.Append(@"</ul>");

            LiteralControl ltl = new LiteralControl(stb.ToString());
            phList.Controls.Add(ltl);
        }
    }
}
