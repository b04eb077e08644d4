/*
 * Reads and saves one agent level row in SMC_AGENT_LEVEL, keyed by level type (ltp) and code
 * (lid), and answers with raw text. Page_Load saves first when tp is "u" and then returns the row
 * as JSON; a failed save returns the error message instead. Saving is an upsert: IsExistLevel
 * decides between UpdateLevelInfo and InsertLevelInfo, and each successful write adds a log row
 * from CommLib.SendLog.
 */
namespace WFM70.Conductor
{
  using System;
  using System.Data.SqlClient;
  using System.Text;
  using System.Web;
  using System.Web.SessionState;
  using System.Web.UI;
  using System.Web.UI.WebControls;
  using System.Web.UI.HtmlControls;

  using WFM70.Lib;

  public class axLevels : ConBasePage
  {
    private void Page_Load(object sender, System.EventArgs e)
    {
      String sType = (Request["tp"] != null)? Request["tp"] : "";
      String sResult = "SUCC";

      if (sType == "u")
        sResult = SaveLevelInfo();

      // Any tp other than u only reads, so a plain request just fetches the level.
      if (sResult == "SUCC")
        sResult = RetrieveLevelInfo();

      // Ending the response stops the page so only sResult is sent.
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
      this.Load += new System.EventHandler(this.Page_Load);
    }
    #endregion

    // SQL 문자열 값의 작은따옴표를 이스케이프
    private static String EscapeSql(String Value)
    {
      // Doubles single quotes so values stay within their quoted SQL literals; null passes through
      // unchanged.
      return (Value == null)? null : Value.Replace("'", "''");
    }

    private String RetrieveLevelInfo()
    {
      String sType = (Request["ltp"] != null)? Request["ltp"] : "";
      String sLevel = (Request["lid"] != null)? Request["lid"] : "";
      String sConnStr = ConnectString;

      // Both ltp and lid must match; with no row the answer is just {}.
      String sQuery = "SELECT LEVEL_NAME, REMARK FROM SMC_AGENT_LEVEL " + 
        "WHERE LEVEL_TYPE = '" + EscapeSql(sType) + "' AND LEVEL_CODE = '" + EscapeSql(sLevel) + "' ";

      StringBuilder sbResult = new StringBuilder();
      sbResult.Append("{");

      using (SqlDataReader drResult = WfmDbHelper.WfmExecuteReader(sConnStr, sQuery))
      {
        if (drResult.Read())
        {
          // id echoes lid as sent; name and desc go through JavaScriptStringEncode to keep the
          // JSON valid.
          sbResult.Append("\"id\": \"" + sLevel + "\",");
          sbResult.Append("\"name\": \"" + HttpUtility.JavaScriptStringEncode(drResult["LEVEL_NAME"].ToString()) + "\",");
          sbResult.Append("\"desc\": \"" + HttpUtility.JavaScriptStringEncode(drResult["REMARK"].ToString()) + "\"");
        }
      }

      sbResult.Append("}");

      return sbResult.ToString();
    }

    private String SaveLevelInfo()
    {
      String sType = (Request["ltp"] != null)? Request["ltp"] : "";
      String sLevel = (Request["lid"] != null)? Request["lid"] : "";
      String sResult = "SUCC";
      String sConnStr = ConnectString;

      // Whether the type and code pair exists decides between update and insert, so saving an
      // existing level rewrites it rather than adding a row.
      if (IsExistLevel(sConnStr, sType, sLevel))
        sResult = UpdateLevelInfo(sConnStr, sType, sLevel);
      else
        sResult = InsertLevelInfo(sConnStr, sType, sLevel);

      return sResult;
    }

    // 레벨존재여부를 확인하는 함수
    private bool IsExistLevel(String Conn, String Type, String Level)
    {
      String sQuery = "SELECT COUNT(LEVEL_CODE) CNT FROM SMC_AGENT_LEVEL " +
        "WHERE LEVEL_CODE = '" + EscapeSql(Level) + "' AND LEVEL_TYPE = '" + EscapeSql(Type) + "' ";

      // The cast expects the helper to return the COUNT as an int.
      int iResult = (int)WfmDbHelper.WfmExecuteScalar(Conn, sQuery);
      return (iResult > 0);
    }

    // 레벨정보를 추가
    private String InsertLevelInfo(String Conn, String Type, String Level)
    {
      String sName = (Request["name"] != null)? Request["name"] : "";
      String sDesc = (Request["desc"] != null)? Request["desc"] : "";
      String sResult = "SUCC";

      String sQuery = "INSERT INTO SMC_AGENT_LEVEL" + 
        "(LEVEL_CODE, LEVEL_NAME, REMARK, LEVEL_TYPE) VALUES ('" 
        + EscapeSql(Level) + "','" + EscapeSql(sName) + "','" + EscapeSql(sDesc) + "','" + EscapeSql(Type) + "')";

      try
      {
        // The log is written only after the insert succeeds; an exception from either statement
        // returns its message, which Page_Load sends instead of the JSON.
        WfmDbHelper.WfmExecuteNonQuery(Conn, sQuery);

        String sWorkTxt = "LEVEL : [ " + Level + " ], TYPE : [ " + Type + " ] ";
        // An insert passes 1 here, and an update passes 3.
        sQuery = CommLib.SendLog(AdminID, 1, sWorkTxt);
        WfmDbHelper.WfmExecuteNonQuery(Conn, sQuery);
      }
      catch (Exception ex)
      {
        sResult = ex.Message;
      }

      return sResult;
    }

    // 레벨정보를 변경
    private String UpdateLevelInfo(String Conn, String Type, String Level)
    {
      String sName = (Request["name"] != null)? Request["name"] : "";
      String sDesc = (Request["desc"] != null)? Request["desc"] : "";
      String sResult = "SUCC";

      // Only the name and remark change; type and code identify the row.
      String sQuery = "UPDATE SMC_AGENT_LEVEL SET LEVEL_NAME = '" + EscapeSql(sName) + "', " +
        "REMARK = '" + EscapeSql(sDesc) + "' WHERE LEVEL_CODE = '" + EscapeSql(Level) + "' AND LEVEL_TYPE = '" + EscapeSql(Type) + "' ";

      try
      {
        WfmDbHelper.WfmExecuteNonQuery(Conn, sQuery);

        String sWorkTxt = "LEVEL : [ " + Level + " ], TYPE : [ " + Type + " ] ";
        sQuery = CommLib.SendLog(AdminID, 3, sWorkTxt);
        WfmDbHelper.WfmExecuteNonQuery(Conn, sQuery);
      }
      catch (Exception ex)
      {
        sResult = ex.Message;
      }

      return sResult;
    }
  }
}
