/*
 * Serves asynchronous requests that list, read, insert, update and delete IVR service rows in
 * SMC_VMS_SVC for the current center, replying with raw text instead of a rendered page. Page_Load
 * picks the action from the "tp" parameter. A write returns "SUCC" or an error text. On success
 * the request goes on to either a JSON object for one service (tp "u" or "q") or the HTML of
 * Grid_List for one division, group and split. Every query is built by string formatting with
 * EscapeSql applied to each value, and each successful write is followed by a log row from
 * CommLib.SendLog.
 */
namespace WFM70.Conductor
{
  using System;
  using System.Data;
  using System.Data.SqlClient;
  using System.IO;
  using System.Text;
  using System.Web;
  using System.Web.UI;
  using System.Web.UI.WebControls;
  using System.Web.UI.HtmlControls;

  using WFM70.Lib;
  using System.Management;

  public class axIVR_Info : ConBasePage
  {
    /// <summary>
    /// Bound by ShowIVRList and rendered into the response by Page_Load; Grid_List_ItemDataBound
    /// rewrites its header and row cells by index (1, 3 and 4).
    /// </summary>
    protected System.Web.UI.WebControls.DataGrid Grid_List;
    /// <summary>
    /// Set from StrManager at the start of Page_Load, before any binding, because
    /// Grid_List_ItemDataBound reads it for localized texts.
    /// </summary>
    private WFM70.Lib.StringManager m_sManager;

    private void Page_Load(object sender, System.EventArgs e)
    {
      // A missing tp becomes empty, which skips every write and ends in the list branch.
      string sType = (Request["tp"] != null)? Request["tp"] : "";
      string sResult = "SUCC";

      m_sManager = StrManager;

      // 만약 서비스 등록요청이라면
      if (sType == "i")
        sResult = InsertSvcInfo();
      //  서비스 수정요청이라면
      else if (sType == "u")
        sResult = UpdateSvcInfo();
      //  서비스 삭제요청이라면
      else if (sType == "d")
        sResult = DeleteSvcInfo();

      // A failed write leaves the error text in sResult, which is then sent as it is instead of
      // the list or the JSON.
      if (sResult.Equals("SUCC"))
      {
        // After an update the client gets the saved service back as JSON; after an insert, a
        // delete or no action it gets the refreshed list HTML.
        if (sType == "u" || sType == "q")
          sResult = RetrieveSvcInfo();
        else
        {
          ShowIVRList();
          
          StringWriter sw = new StringWriter();
          HtmlTextWriter wr = new HtmlTextWriter(sw);
          // An empty result renders a localized no-data div instead of an empty table.
          if (Grid_List.Items.Count == 0)
          {
            wr.Write("<div class=\"noList\">" + m_sManager.GetStringRes("Msg_NoData") + "</div>");
          }
          else
          {
            Grid_List.RenderControl(wr);
          }
          sResult = sw.ToString();      // retrun string
        }
      }

      // Clearing and ending the response keeps the page markup out, so the caller receives only
      // sResult.
      Response.Clear();
      Response.Write(sResult);
      Response.End();
    }

    #region Web 디자이너에서 생성한 코드
    override protected void OnInit(EventArgs e)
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
      this.Grid_List.ItemDataBound +=new System.Web.UI.WebControls.DataGridItemEventHandler(this.Grid_List_ItemDataBound);
      this.Load += new System.EventHandler(this.Page_Load);
    }
    #endregion

    // SQL 문자열 값의 작은따옴표를 이스케이프
    private static String EscapeSql(String Value)
    {
      // Doubles each single quote so the value stays inside its quoted SQL literal, e.g. O'Neil
      // becomes O''Neil; null passes through unchanged.
      return (Value == null)? null : Value.Replace("'", "''");
    }

    private void ShowIVRList()
    {
      String sCenter   = CurCenter;
      String sConnStr  = ConnectString;

      // The list is filtered by center plus division, group and split; a gid parameter of the form
      // division:group:split overrides ds, gp and sp, e.g. gid=A:B:C gives A, B and C.
      String sDivision = Request["ds"] != null? Request["ds"] : "";
      String sGroup    = Request["gp"] != null? Request["gp"] : "";
      String sSplit    = Request["sp"] != null? Request["sp"] : "";

      if (Request["gid"] != null)
      {
        String[] aTmp = Request["gid"].Split(new char[] {':'});
        sDivision = aTmp[0];
        sGroup    = aTmp[1];
        sSplit    = aTmp[2];
      }

      // ISNULL shows a NULL SVC_CODE as 'NONE', and GID joins the three keys with ';'.
      String sQuery = @"
SELECT ISNULL(SVC_CODE, 'NONE') SVC_CODE, SVC_NAME, USE_CHK, REMARK,
 AREA_CODE, PRIMARY_GID, SECOND_GID,
 AREA_CODE+';'+PRIMARY_GID+';'+SECOND_GID GID
FROM SMC_VMS_SVC
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}'
ORDER BY SVC_NAME ";
		      sQuery = String.Format(sQuery, EscapeSql(sCenter), EscapeSql(sDivision), EscapeSql(sGroup), EscapeSql(sSplit));
      using (DataSet dsTmp = WfmDbHelper.WfmExecuteDataset(sConnStr, sQuery))
      {
        Grid_List.DataSource = dsTmp.Tables[0].DefaultView;
        Grid_List.DataBind();
      }
    }

    // 이벤트 바인딩
    private void Grid_List_ItemDataBound(object sender, System.Web.UI.WebControls.DataGridItemEventArgs e) 
    {
      // Header cells get localized captions; returning here keeps the row formatting below away
      // from the header.
      if (e.Item.ItemType == ListItemType.Header) 
      { 
        e.Item.Cells[1].Text = m_sManager.GetStringRes("Word_Use");
        e.Item.Cells[3].Text = m_sManager.GetStringRes("Word_Name");
        e.Item.Cells[4].Text = m_sManager.GetStringRes("Msg_Remark");

        return;
      }

      if (e.Item.ItemType == ListItemType.Item || e.Item.ItemType == ListItemType.AlternatingItem)
      {
        DataRowView drItemView = (DataRowView) e.Item.DataItem;

        String sCode = drItemView["SVC_CODE"].ToString();
        String sName = drItemView["SVC_NAME"].ToString();
        
        // Each name becomes a link that carries the row's code and keys and is handled by the
        // client's getInf; only the name is HTML-encoded.
        String sLink ="<a href=\"?id={0}&amp;ds={1}&amp;gp={2}&sp={3}\" title=\"{0}\" onclick=\"return getInf(this);\">{4}</a>";
        e.Item.Cells[3].Text = String.Format(sLink, sCode, drItemView["AREA_CODE"].ToString(),
          drItemView["PRIMARY_GID"].ToString(), drItemView["SECOND_GID"].ToString(), HttpUtility.HtmlEncode(sName));


        // USE_CHK 'Y' gives class use and any other value gives disuse; the cell's bound text is
        // kept but wrapped in a hide span.
        String sClass = (drItemView["USE_CHK"].ToString() == "Y")? "use" : "disuse";

        e.Item.Cells[1].Attributes.Add("class", sClass);
        e.Item.Cells[1].Text = "<span class=\"hide\">" + e.Item.Cells[1].Text + "</span>";

        e.Item.Cells[4].Text = "- " + e.Item.Cells[4].Text;
      }
    }

    // 해당 IVR 정보를 조회
    private String RetrieveSvcInfo()
    {
      // Returns a JSON object for one service, or just {} when no row matches the center and code.
      String sSvcId       = (Request["id"] != null)? Request["id"] : "";
      String sDivision    = (Request["ds"] != null)? Request["ds"] : "";
      String sGroup       = (Request["gp"] != null)? Request["gp"] : "";
      String sSplit       = (Request["sp"] != null)? Request["sp"] : "";
      String sCenter      = CurCenter;
      String sConnStr     = ConnectString;

      String sQuery = @"
SELECT SVC_CODE, SVC_NAME, PRIMARY_GID, AREA_CODE, SECOND_GID, USE_CHK, REMARK,
 AREA_CODE+':'+PRIMARY_GID+':'+SECOND_GID GID
FROM SMC_VMS_SVC WHERE CENTER_ID = '{0}' AND SVC_CODE = '{1}' ";
      sQuery = string.Format(sQuery, EscapeSql(sCenter), EscapeSql(sSvcId));

      StringBuilder sbResult = new StringBuilder();
      sbResult.Append("{");

      using (SqlDataReader drResult = WfmDbHelper.WfmExecuteReader(sConnStr, sQuery))
      {
        if (drResult.Read())
        {
          // GID comes back joined with ':'; GroupCach is given the ';' form, e.g. A:B:C becomes
          // A;B;C, to look up the last and the full group names.
          String sGid = drResult["GID"].ToString();
          String sFullGid = sGid.Replace(":", ";");
          String sLastGName = GroupCach.GetLastGroupName(sCenter, sFullGid);
          String sFullGName = GroupCach.GetGroupNames(sConnStr, sCenter, sFullGid);
          sGid = sGid.Replace(";", ":");

          // id echoes the request value; the other fields go through JavaScriptStringEncode so
          // quotes and line breaks in stored text keep the JSON valid.
          sbResult.Append("\"id\" : \"" + sSvcId + "\",");
          sbResult.Append("\"name\" : \"" + HttpUtility.JavaScriptStringEncode(drResult["SVC_NAME"].ToString()) + "\",");
          sbResult.Append("\"desc\" : \"" + HttpUtility.JavaScriptStringEncode(drResult["REMARK"].ToString()) + "\",");
          sbResult.Append("\"use\" : \"" + HttpUtility.JavaScriptStringEncode(drResult["USE_CHK"].ToString()) + "\",");
          sbResult.Append("\"gid\" : \"" + HttpUtility.JavaScriptStringEncode(sGid) + "\",");
          sbResult.Append("\"gname\" : \"" + HttpUtility.JavaScriptStringEncode(sLastGName) + "\",");
          sbResult.Append("\"gfname\" : \"" + HttpUtility.JavaScriptStringEncode(sFullGName) + "\"");
        }
      }

      sbResult.Append("}");

      return sbResult.ToString();
    }

    /// <summary>
    /// Counts rows with this code in the center; the cast expects the helper to return the COUNT as
    /// an int.
    /// </summary>
    private bool IsExistSvc(String Conn, String Center, String SvcId)
    {
      String sQuery = @"
SELECT COUNT(SVC_CODE) CNT FROM SMC_VMS_SVC 
WHERE CENTER_ID = '{0}' AND SVC_CODE = '{1}' ";
      sQuery = string.Format(sQuery, EscapeSql(Center), EscapeSql(SvcId));

      int iResult = (int)WfmDbHelper.WfmExecuteScalar(Conn, sQuery);
      return (iResult > 0);
    }

    /// <summary>
    /// Builds the next code from the highest existing code for the same center and keys.
    /// </summary>
    private String GenerateNewSvcId(String Conn, String Center, String Division, String Group, String Split)
    {
      String sQuery = @"
SELECT TOP 1 ISNULL(SVC_CODE, 'CS000000') AREA FROM SMC_VMS_SVC 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ORDER BY SVC_CODE DESC ";
      sQuery = string.Format(sQuery, EscapeSql(Center), EscapeSql(Division), EscapeSql(Group), EscapeSql(Split));

      // A null from the helper, when no row matches, falls back to CS000000, and short codes are
      // padded with zeros so Substring(6, 2) has eight characters to read.
      String sSvcId = (String) WfmDbHelper.WfmExecuteScalar(Conn, sQuery);

      if (sSvcId == null)
        sSvcId = "CS000000";

      if (sSvcId.Length < 8)
        sSvcId = sSvcId.PadRight(8, '0');

      // Only characters 6 and 7 feed GenerateAcdStyleId, and the result is prefixed with C and the
      // split, e.g. CS000000 with split 30 passes 00 and yields C30 followed by its output.
      sSvcId = "C" + Split + CommLib.GenerateAcdStyleId(sSvcId.Substring(6, 2));

      return sSvcId;
    }

    // 서비스 정보를 입력하는 역할을 하는 함수
    private String InsertSvcInfo()
    {
      String sResult   = "SUCC";

      String sCenter   = CurCenter;
      String sConnStr  = ConnectString;
      String sSvcId    = (Request["id"] != null)? Request["id"] : "";
      String sUse      = (Request["use"] != null)? Request["use"] : "";
      String sName     = (Request["name"] != null)? Request["name"] : "";
      String sDesc     = (Request["desc"] != null)? Request["desc"] : "";
      // The ':' default splits into two parts, so a missing gid is rejected as WRONG_GID; a value
      // like A:B:C yields the three keys.
      String sGid      = (Request["gid"] != null)? Request["gid"] : ":";

      // 서비스 명 중복 확인
      if (CheckExistName(sConnStr, sCenter, "INSERT", sName))
        return "Name is already used";

      String[] aTemp = sGid.Split(new char[]{':'});

      if (aTemp.Length < 3)
        return "WRONG_GID";

      // Any id sent by the client is replaced by the generated one.
      sSvcId = GenerateNewSvcId(sConnStr, sCenter, aTemp[0], aTemp[1], aTemp[2]);

        // 쿼리스트링 생성
        String sQuery = @"
INSERT INTO SMC_VMS_SVC (SVC_CODE, SVC_NAME, CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, 
  CUR_CENTER_ID, CUR_AREA_CODE, CUR_PRIMARY_GID, CUR_SECOND_GID, USE_CHK, REMARK) 
VALUES ('{0}','{1}','{2}','{3}','{4}','{5}','{2}','{3}','{4}','{5}','{6}','{7}') ";
        // The key columns and their CUR_ copies get the same center, division, group and split.
        sQuery = string.Format(sQuery, EscapeSql(sSvcId), EscapeSql(sName), EscapeSql(sCenter), 
                    EscapeSql(aTemp[0]), EscapeSql(aTemp[1]), EscapeSql(aTemp[2]), EscapeSql(sUse), EscapeSql(sDesc));

      // 쿼리 실행
      try
      {
        // The log row is written only after the insert succeeds; an exception from either
        // statement returns its message instead of SUCC.
        WfmDbHelper.WfmExecuteNonQuery(sConnStr, sQuery);

        String sWorkTxt = string.Format("IVR Info - SVC Code [{0}]", sSvcId);
        // SendLog returns SQL text that is run on the same connection string; this insert passes
        // 1, the update 3 and the delete 2.
        sQuery = CommLib.SendLog(AdminID, 1, sWorkTxt);
        WfmDbHelper.WfmExecuteNonQuery(sConnStr, sQuery);
      }
      catch (System.Exception ex)
      {
        sResult = ex.Message;
      }

      return sResult;
    }

    // 서비스 정보를 수정하는 역할을 하는 함수
    private String UpdateSvcInfo()
    {
      String sResult   = "SUCC";

      String sCenter   = CurCenter;
      String sConnStr  = ConnectString;
      String sSvcId    = (Request["id"] != null)? Request["id"] : "";
      String sUse      = (Request["use"] != null)? Request["use"] : "";
      String sName     = (Request["name"] != null)? Request["name"] : "";
      String sDesc     = (Request["desc"] != null)? Request["desc"] : "";
      // The '::' default splits into three empty keys, so the update then writes an empty
      // division, group and split.
      String sGid      = (Request["gid"] != null)? Request["gid"] : "::";

      String[] aTemp = sGid.Split(new char[]{':'});

      // 수정하기전 존재여부 등을 확인
      if (CheckExistName(sConnStr, sCenter, sSvcId, sName))
        return "Name is already used";

      // 쿼리스트링 생성
      String sQuery = @"
UPDATE SMC_VMS_SVC SET SVC_NAME = '{0}', 
  AREA_CODE = '{1}', PRIMARY_GID = '{2}', SECOND_GID = '{3}', 
  CUR_CENTER_ID = '{4}', CUR_AREA_CODE = '{1}', CUR_PRIMARY_GID = '{2}', CUR_SECOND_GID = '{3}', 
  USE_CHK = '{5}', REMARK = '{6}' 
WHERE CENTER_ID = '{4}' AND SVC_CODE = '{7}' ";
      // The row is found by center and code, and its keys and CUR_ copies are set to the values
      // from gid.
      sQuery = string.Format(sQuery, EscapeSql(sName), EscapeSql(aTemp[0]), EscapeSql(aTemp[1]), EscapeSql(aTemp[2]), EscapeSql(sCenter), EscapeSql(sUse), EscapeSql(sDesc), EscapeSql(sSvcId));

      // 쿼리 실행
      try
      {
        WfmDbHelper.WfmExecuteNonQuery(sConnStr, sQuery);

        String sWorkTxt = string.Format("IVR Info - SVC Code [{0}]", sSvcId);
        sQuery = CommLib.SendLog(AdminID, 3, sWorkTxt);
        WfmDbHelper.WfmExecuteNonQuery(sConnStr, sQuery);
      }
      catch (System.Exception ex)
      {
        sResult = ex.Message;
      }

      return sResult;
    }

    // 서비스 정보를 삭제하는 함수
    private String DeleteSvcInfo()
    {
      String sResult   = "SUCC";

      String sCenter   = CurCenter;
      String sConnStr  = ConnectString;
      String sSvcId    = (Request["id"] != null)? Request["id"] : "";

      // Deletes the row matching the center and code, and the log records the requested code.
      String sQuery = @"DELETE SMC_VMS_SVC WHERE CENTER_ID = '{0}' AND SVC_CODE = '{1}' ";
      sQuery = string.Format(sQuery, EscapeSql(sCenter), EscapeSql(sSvcId));

      // 실제 삭제 작업 수행
      try
      {
        WfmDbHelper.WfmExecuteNonQuery(sConnStr, sQuery);

        String sWorkTxt = string.Format("IVR Info - SVC Code [{0}]", sSvcId);
        sQuery = CommLib.SendLog(AdminID, 2, sWorkTxt);
        WfmDbHelper.WfmExecuteNonQuery(sConnStr, sQuery);
      }
      catch (System.Exception ex)
      {
        sResult = ex.Message;
      }

      return sResult;
    }

    // 서비스 명을 중복 체크
    private bool CheckExistName(String Conn, String Center, String SvcID, String SvcName)
    {
      // 쿼리스트링 생성
      String sAdd = (SvcID == "INSERT")? "" : " AND SVC_CODE <> '" + EscapeSql(SvcID) + "'";
      String sQuery = @" SELECT COUNT(SVC_NAME) CNT FROM SMC_VMS_SVC WHERE CENTER_ID = '{0}'{1} AND SVC_NAME = '{2}' ";
      sQuery = string.Format(sQuery, EscapeSql(Center), sAdd, EscapeSql(SvcName));

      // 쿼리문 실행
      int iResult = (int)WfmDbHelper.WfmExecuteScalar(Conn, sQuery);

      // A name counts as taken when at least one other row in the center already has it.
      return (iResult > 0);
    }
  }
}
