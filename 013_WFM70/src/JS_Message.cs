/*
 * Serves a block of JavaScript variable declarations that hold localized interface words and
 * messages. Page_Load takes the language code from the lt request value, defaulting to en, and
 * passes it to BuildJSFile. It then writes the returned text straight to the response. BuildJSFile
 * creates one StringManager for that code and formats each resource string into a statement of the
 * form var NAME = "text";.
 */
using System;
using System.Web;
using System.Text;
using System.Resources;

using System.Web.UI;
using System.Data.SqlClient;
using WFM70.Lib;

namespace WFM70
{
    /// <summary>
    /// JS_Message에 대한 요약 설명입니다.
    /// </summary>
    public class JS_Message : System.Web.UI.Page
    {
        private void Page_Load(object sender, System.EventArgs e)
        {
            string strLang = "en";

            // Request[...] searches the query string, form, cookies and server variables in turn,
            // so lt can arrive through any of them. When it is absent, the en default stays.
            if(Request["lt"]!=null)
                strLang = Request["lt"];

            // The raw lt value is passed on unchanged and becomes the StringManager's language
            // code.
            string jsFile = BuildJSFile(strLang);
            
            Response.Write(jsFile);
        }

        #region Web Form 디자이너에서 생성한 코드
        override protected void OnInit(EventArgs e)
        {
            //
            // CODEGEN : 이 호출은 ASP.NET Web Form 디자이너에 필요합니다.
            //
            InitializeComponent();
            // InitializeComponent runs before base.OnInit so that the Load handler is attached
            // before the page lifecycle reaches Load.
            base.OnInit(e);
        }
		
        /// <summary>
        /// 디자이너 지원에 필요한 메서드입니다. 
        ///이 메서드의 내용을 코드 편집기로 수정하지 마세요.
        /// </summary>
        private void InitializeComponent()
        {    
            this.Load += new System.EventHandler(this.Page_Load);
        }

        #endregion

        /// <summary>
        /// Builds the script by appending statements in a fixed order with no line breaks between
        /// them; only the trailing semicolon separates one statement from the next. Resource text
        /// is placed inside the double quotes unchanged, so each client variable holds exactly what
        /// GetStringRes returned.
        /// </summary>
        private string BuildJSFile(string name)
        {
            StringBuilder strFile = new StringBuilder();
            // Every lookup below goes through this one StringManager, so all texts come from the
            // language code passed in.
            StringManager strMgr = new StringManager(name);

            // Example: if GetStringRes("Word_All") returns All, this appends var W_ALL = "All"; .
            // The W_ variables hold single words and field captions.
            strFile.Append(String.Format("var W_ALL = \"{0}\";", strMgr.GetStringRes("Word_All")));
            strFile.Append(String.Format("var W_INSERT = \"{0}\";", strMgr.GetStringRes("Btn_Insert")));
            strFile.Append(String.Format("var W_UPDATE = \"{0}\";", strMgr.GetStringRes("Btn_Update")));
            strFile.Append(String.Format("var W_AREA = \"{0}\";", strMgr.GetStringRes("Word_Area")));
            strFile.Append(String.Format("var W_PGROUP = \"{0}\";", strMgr.GetStringRes("Group_Primary")));
            strFile.Append(String.Format("var W_SGROUP = \"{0}\";", strMgr.GetStringRes("Word_Group")));
            strFile.Append(String.Format("var W_AGENT = \"{0}\";", strMgr.GetStringRes("Word_Agent")));
            strFile.Append(String.Format("var W_SVC = \"{0}\";", strMgr.GetStringRes("Word_Service")));
            strFile.Append(String.Format("var W_SYSTEM = \"{0}\";", strMgr.GetStringRes("Word_System")));
            strFile.Append(String.Format("var W_SYSTEMNO = \"{0}\";", strMgr.GetStringRes("System_No")));
            strFile.Append(String.Format("var W_RLTCODE = \"{0}\";", strMgr.GetStringRes("Word_ResultCode")));
            strFile.Append(String.Format("var W_LEVELCODE = \"{0}\";", strMgr.GetStringRes("Level_Code")));
            strFile.Append(String.Format("var W_TIMEQ = \"{0}\";", strMgr.GetStringRes("SysParam_TimeUntilQ")));
            strFile.Append(String.Format("var W_WRAPTIME = \"{0}\";", strMgr.GetStringRes("AgentFunc_WrapupTime")));
            strFile.Append(String.Format("var W_SHORTTIME = \"{0}\";", strMgr.GetStringRes("SysParam_ShortCallTime")));
            strFile.Append(String.Format("var W_MAXTIME = \"{0}\";", strMgr.GetStringRes("SysParam_MaxQTime")));
            strFile.Append(String.Format("var W_PTEAM = \"{0}\";", strMgr.GetStringRes("Team_Primary")));
            strFile.Append(String.Format("var W_STEAM = \"{0}\";", strMgr.GetStringRes("Word_Team")));
            strFile.Append(String.Format("var W_NAME = \"{0}\";", strMgr.GetStringRes("Word_Name")));
            strFile.Append(String.Format("var W_SUPVOR = \"{0}\";", strMgr.GetStringRes("Word_Supervisor")));            
            strFile.Append(String.Format("var W_SUBITEM = \"{0}\";", strMgr.GetStringRes("Word_Subitem")));            
            strFile.Append(String.Format("var W_REMARK = \"{0}\";", strMgr.GetStringRes("Word_Remarks")));
            strFile.Append(String.Format("var W_CODE = \"{0}\";", strMgr.GetStringRes("Word_Code")));
            strFile.Append(String.Format("var W_TELNO = \"{0}\";", strMgr.GetStringRes("Word_TelNo")));
            strFile.Append(String.Format("var W_PORTTYPE = \"{0}\";", strMgr.GetStringRes("Port_Type")));
            strFile.Append(String.Format("var W_PORTNO = \"{0}\";", strMgr.GetStringRes("Port_Num")));
            // The port index caption is a literal rather than a resource, so it reads the same for
            // every language code.
            strFile.Append(String.Format("var W_PORTIDX = \"{0}\";", "Port Index"));
            strFile.Append(String.Format("var W_TAGGRP = \"{0}\";", strMgr.GetStringRes("Group_Target")));
            strFile.Append(String.Format("var W_CUSTLVL = \"{0}\";", strMgr.GetStringRes("Cust_Level")));
            strFile.Append(String.Format("var W_TARGET = \"{0}\";", strMgr.GetStringRes("Word_Target")));
            strFile.Append(String.Format("var W_STATUS = \"{0}\";", strMgr.GetStringRes("Word_Status")));
            
            // Messages for when nothing was selected. The three NO_SEL_AGN_ variables share one
            // resource key, so they always carry identical text.
            strFile.Append(String.Format("var NO_SEL_AGN_AGT = \"{0}\";", strMgr.GetStringRes("Msg_Select_AssignItem")));
            strFile.Append(String.Format("var NO_SEL_AGN_GRP = \"{0}\";", strMgr.GetStringRes("Msg_Select_AssignItem")));
            strFile.Append(String.Format("var NO_SEL_AGN_DAT = \"{0}\";", strMgr.GetStringRes("Msg_Select_AssignItem")));
            strFile.Append(String.Format("var NO_SEL_MSG_AGT = \"{0}\";", strMgr.GetStringRes("Msg_Select_AgtToSendMsg")));
            strFile.Append(String.Format("var NO_MSG_DATA = \"{0}\";", strMgr.GetStringRes("Msg_Missed_Msg")));
            strFile.Append(String.Format("var NO_SEL_DEL_DAT = \"{0}\";", strMgr.GetStringRes("Msg_ChooseForDelete")));
            strFile.Append(String.Format("var NO_SEL_RESET = \"{0}\";", strMgr.GetStringRes("Msg_Select_InitializedPwd")));
            
            // Confirmation prompts for single delete, multiple delete, group delete and password
            // reset.
            strFile.Append(String.Format("var DEL_CONFIRM = \"{0}\";", strMgr.GetStringRes("Msg_Conform_Delete_P")));
            strFile.Append(String.Format("var DEL_MLT_CONFIRM = \"{0}\";", strMgr.GetStringRes("Msg_Conform_Delete")));
            strFile.Append(String.Format("var GRP_DEL_CONFIRM = \"{0}\";", strMgr.GetStringRes("Msg_Conform_GrpDelete")));
            strFile.Append(String.Format("var PWR_CONFIRM = \"{0}\";", strMgr.GetStringRes("Msg_Conform_ResetPwd")));
            
            // Messages for actions the user has no authority to perform.
            strFile.Append(String.Format("var NO_DEL_PERM = \"{0}\";", strMgr.GetStringRes("Msg_NoAuthority_Delete")));            
            strFile.Append(String.Format("var NO_RESET_PERM = \"{0}\";", strMgr.GetStringRes("Msg_NoAuthority_DelMultiGroup")));
            
            // Messages for a required choice or entry that was left empty.
            strFile.Append(String.Format("var NOT_SEL_SVC = \"{0}\";", strMgr.GetStringRes("Msg_Select_IVR")));
            strFile.Append(String.Format("var NOT_SEL_ITEM = \"{0}\";", strMgr.GetStringRes("Msg_Select_Param")));
            strFile.Append(String.Format("var NOT_ENTER_WAITCNT = \"{0}\";", strMgr.GetStringRes("Msg_Missed_WaitCallCnt")));
            strFile.Append(String.Format("var NOT_ENTER_DNISANI = \"{0}\";", strMgr.GetStringRes("Msg_Missed_DDICLI")));
            strFile.Append(String.Format("var NOT_ENTER_FINDWORD = \"{0}\";", strMgr.GetStringRes("Msg_Missed_SearchKey")));
            strFile.Append(String.Format("var NOT_ENTER_EF = \"{0}\";", strMgr.GetStringRes("Msg_Missed_Required")));            
            
            // Messages for duplicate, out-of-order, out-of-range or already used settings, and for
            // entries that must have their sub items deleted first.
            strFile.Append(String.Format("var EXIST_SAME_SET = \"{0}\";", strMgr.GetStringRes("Msg_SetDifferently")));
            strFile.Append(String.Format("var EXIST_TIME_SET = \"{0}\";", strMgr.GetStringRes("Msg_Invalid_Time")));
            strFile.Append(String.Format("var INVALID_SEQ = \"{0}\";", strMgr.GetStringRes("Msg_WrongOrder")));
            strFile.Append(String.Format("var INVALID_RANGE = \"{0}\";", strMgr.GetStringRes("Msg_OutOfRange")));
            strFile.Append(String.Format("var INVALID_PWD = \"{0}\";", strMgr.GetStringRes("Msg_WrongPwd")));
            strFile.Append(String.Format("var EXIST_DATA = \"{0}\";", strMgr.GetStringRes("Msg_Exist_Param")));
            strFile.Append(String.Format("var EXIST_DEVICEIDX = \"{0}\";", strMgr.GetStringRes("Msg_Exist_DeviceIndex")));
            strFile.Append(String.Format("var HAS_CHILD = \"{0}\";", strMgr.GetStringRes("Msg_DeleteSubFirst")));
            strFile.Append(String.Format("var IS_USED_PORT = \"{0}\";", strMgr.GetStringRes("Msg_Exist_Port")));
            strFile.Append(String.Format("var DUP_DATA_SET = \"{0}\";", strMgr.GetStringRes("Msg_Used")));
                        
            // Messages for a failed send to the server and for failed update, insert, delete and
            // assign operations.
            strFile.Append(String.Format("var FAIL_SVR_CON = \"{0}\";", strMgr.GetStringRes("Msg_Fail_SendToSvr")));
            strFile.Append(String.Format("var FAIL_MODIFY = \"{0}\";", strMgr.GetStringRes("Msg_Fail_Update")));
            strFile.Append(String.Format("var FAIL_INSERT = \"{0}\";", strMgr.GetStringRes("Msg_Fail_Insert")));
            strFile.Append(String.Format("var FAIL_DELETE = \"{0}\";", strMgr.GetStringRes("Msg_Fail_Delete")));
            strFile.Append(String.Format("var FAIL_ASSIGN = \"{0}\";", strMgr.GetStringRes("Msg_Fail_Assign")));
            
            // Remaining messages: no data, campaign blending, agent level checks, date and format
            // checks, customer ID length and password mismatch.
            strFile.Append(String.Format("var NO_DATA_FOUND = \"{0}\";", strMgr.GetStringRes("Msg_NoData")));
            strFile.Append(String.Format("var GO_CAMP_BLND = \"{0}\";", strMgr.GetStringRes("Msg_UseCampaignBlending")));
            strFile.Append(String.Format("var ENTER_AGTLEVEL_SET = \"{0}\";", strMgr.GetStringRes("Msg_Incomplete_AgtValues")));            
            strFile.Append(String.Format("var INVALID_AGTLEVEL = \"{0}\";", strMgr.GetStringRes("Msg_Invalid_AgtLevelLimit")));
            strFile.Append(String.Format("var INVALID_TERM_SET = \"{0}\";", strMgr.GetStringRes("Msg_Invalid_DateTime")));
            strFile.Append(String.Format("var INVALI_FORMAT = \"{0}\";", strMgr.GetStringRes("Msg_Invalid_Format")));
            strFile.Append(String.Format("var TERM_LIMIT = \"{0}\";", strMgr.GetStringRes("Msg_Limited_Date")));
            strFile.Append(String.Format("var ATLEAST_CUSTID = \"{0}\";", strMgr.GetStringRes("Msg_Longer_CustID")));
            strFile.Append(String.Format("var NOT_EQL_PW = \"{0}\";", strMgr.GetStringRes("Msg_PwdNotMatch")));
            
            // A client script that refers to one of these variable names finds it undefined if the
            // statement is removed or renamed here.
            return strFile.ToString();
        }
    }
}
