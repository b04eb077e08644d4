/*
 * Serves one request about the areas of the current center and writes only a text result. The "tp"
 * value picks insert ("i"), update ("u") or delete ("d"), and each returns "SUCC" or a message. On
 * success the page writes either one area as a JSON object (for "u" or "q") or an HTML table of
 * all areas. Any other result is written as it is. The insert path gets a new code from the
 * center's highest existing code and rejects duplicate names. The delete path refuses while agent
 * groups still use the area.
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

    /// <summary>
    ///	Area Main에 대한 요약 설명입니다.
    /// </summary>
    public class axArea_Info : ConBasePage
    {
        /// <summary>
        /// Area 요청(추가/수정/삭제/조회)을 처리하는 함수
        /// </summary>
        /// <param name="sender">오브젝트</param>
        /// <param name="e">이벤트인자</param>
        private void Page_Load(object sender, System.EventArgs e)
        {
            // A missing "tp" becomes "", which skips every write and falls through to the list
            // view.
            string curType = Request["tp"] != null ? Request["tp"] : "";
            string Result = "SUCC";

            // This must be set before DeleteAreaInfo runs, because that method builds its refusal
            // message from m_sManager's resource strings.
            m_sManager = StrManager;

            if (curType == "i")
                Result = InsertAreaInfo();
            else if (curType == "u")
                Result = UpdateAreaInfo();
            else if (curType == "d")
                Result = DeleteAreaInfo();

            // A failed write returns its message instead of "SUCC", and that message is written in
            // place of the refreshed data. For example, inserting a name that is already used
            // writes "Name is already used".
            if (Result.Equals("SUCC"))
            {
                // After an update the edited record is sent back, using the id from the request.
                // After an insert, a delete or an unknown "tp" the whole list is sent.
                if (curType == "u" || curType == "q")
                {
                    Result = RetriveAreaInfo();
                }
                else
                {
                    Result = ShowAreaList();
                }
            }

            // Clear drops any output buffered so far, so only Result reaches the client, and End
            // stops the page from rendering anything after it.
            Response.Clear(); // 버퍼에 저장하지 말고,
            Response.Write(Result);
            Response.End();
        }

        /// <summary>
        /// 페이지 초기화 시 디자이너 코드를 호출합니다.
        /// </summary>
        protected override void OnInit(EventArgs e)
        {
            //
            // CODEGEN: ASP.NET 웹 폼 디자이너에 필요한 호출입니다.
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

        /// <summary>
        /// Area 리스트를 보여주는 함수
        /// </summary>
        /// <returns>Result 리턴값</returns>
        private string ShowAreaList()
        {
            string curCenter = CurCenter;
            string strCon = ConnectString;

            // Sorting by name gives the list in alphabetical order, not code order.
            string strSQL = "SELECT AREA_CODE, AREA_NAME, REMARK "
                + "FROM SMC_AREA_CODE_INFO "
                + "WHERE CENTER_ID = @center ORDER BY AREA_NAME ";

            SqlParameter[] arParam = 
            {
                new SqlParameter("@center", curCenter ?? "")
            };

            StringBuilder str = new StringBuilder();

            int i = 0;

            str.Append("<table>");

            string availCod = "";

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strCon, strSQL, arParam))
            {
                // Each row links to "?id=code" with the getInf handler. All three values are
                // HTML-encoded before they are inserted into the pattern.
                string availPat = "<tr><td class=\"avail\"><a href=\"?id={0}\" onclick=\"return getInf(this);\">{1}</a></td><td>- {2}</td></tr>";

                while (dr.Read())
                {
                    availCod = dr["AREA_CODE"].ToString();
                    str.Append(string.Format(availPat,
                        HttpUtility.HtmlEncode(availCod),
                        HttpUtility.HtmlEncode(dr["AREA_NAME"].ToString()),
                        HttpUtility.HtmlEncode(dr["REMARK"].ToString())));

                    i++;
                }
            }

            // i counts the rows read, so an empty result still yields a valid table with one
            // placeholder row.
            if (i == 0)
            {
                str.Append("<tr><td>No data found</td></tr>");
            }

            str.Append("</table>");

            return str.ToString();
        }

        /// <summary>
        /// 영역을 검색하는 함수
        /// </summary>
        /// <returns>Result 리턴값</returns>
        private string RetriveAreaInfo()
        {
            string curCenter = CurCenter;
            string strCon = ConnectString;

            // A missing id becomes "", which matches no AREA_CODE, so the reply is the empty
            // object "{}".
            string sAreaID = Request["id"] != null ? Request["id"] : "";

            string strSQL = "SELECT AREA_NAME, REMARK FROM SMC_AREA_CODE_INFO WHERE CENTER_ID = @center"
                          + " AND AREA_CODE = @area ";

            SqlParameter[] arParam = 
            {
                new SqlParameter("@center", curCenter ?? ""),
                new SqlParameter("@area", sAreaID)
            };

            StringBuilder str = new StringBuilder();
            // The JSON is built by hand. When no row matches, only the braces are written.
            str.Append("{");

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strCon, strSQL, arParam))
            {

                if (dr.Read())
                {
                    // The id is echoed from the request rather than read from the row. It is equal
                    // to the row's code because the query filtered on it.
                    str.Append("\"id\" : \"" + JsonEscape(sAreaID) + "\",");
                    str.Append("\"name\" : \"" + JsonEscape(dr["AREA_NAME"].ToString()) + "\",");
                    str.Append("\"desc\" : \"" + JsonEscape(dr["REMARK"].ToString()) + "\"");
                }
            }

            str.Append("}");

            return str.ToString();
        }

        /// <summary>
        /// 영역코드 생성하는 루틴.
        /// </summary>
        /// <returns>Result 리턴값</returns>
        private string GenerateNewAreaId(string Conn, string Center)
        {
            // This takes the greatest AREA_CODE by the column's sort order within the center. When
            // the center has no areas, no row comes back and the scalar is null, which the next
            // check turns into "A0".
            string strSQL = "SELECT TOP 1 ISNULL(AREA_CODE, 'A0') AREA "
                + "FROM SMC_AREA_CODE_INFO "
                + "WHERE CENTER_ID = @center "
                + "ORDER BY AREA_CODE DESC ";

            SqlParameter[] arParam = 
            {
                new SqlParameter("@center", Center ?? "")
            };

            string newId = (string)WfmDbHelper.WfmExecuteScalar(Conn, strSQL, arParam);

            if (newId == null)
                newId = "A0";

            // Alphabet + 1자리 번호
            if (newId.Length < 2)
                newId = newId.PadRight(2, '0');

            // Only the character at index 1 is passed on, and the result is prefixed with "A". For
            // example, from "A3" the value "3" is handed to GenerateAcdStyleId and any later
            // characters are ignored.
            newId = "A" + CommLib.GenerateAcdStyleId(newId.Substring(1, 1));
            return newId;
        }

        /// <summary>
        /// 영역을 추가하는 함수 
        /// </summary>
        /// <returns>Result 리턴값</returns>
        private string InsertAreaInfo()
        {
            string Result = "SUCC";
            string curCenter = CurCenter;
            string strCon = ConnectString;

            // The code is generated before the name check, and the check does not use it.
            string sAreaID = GenerateNewAreaId(strCon, curCenter);
            string sAreaName = Request["name"] != null ? Request["name"] : "";
            string sAreaDesc = Request["desc"] != null ? Request["desc"] : "";

            // The "INSERT" marker tells CheckExistName not to exclude any code, so every existing
            // area in the center counts against the name.
            if (CheckExistName(strCon, curCenter, "INSERT", sAreaName))
            {
                return "Name is already used";
            }

            string strSQL = "INSERT INTO SMC_AREA_CODE_INFO (CENTER_ID,AREA_CODE,AREA_NAME,REMARK) VALUES (@center, @area, @name, @remark) ";
            SqlParameter[] arParam = 
            {
                new SqlParameter("@center", curCenter),
                new SqlParameter("@area", sAreaID),
                new SqlParameter("@name", sAreaName),
                new SqlParameter("@remark", sAreaDesc)
            };

            // The insert and its log entry run in the same try. If logging fails after the insert,
            // the row stays but the exception text is returned instead of "SUCC".
            try
            {
                WfmDbHelper.WfmExecuteNonQuery(strCon, strSQL, arParam);

                string sMethod = string.Format("Division - Division ID: {0}", sAreaID);

                strSQL = CommLib.SendLog(AdminID, (int)LogMethod.Insert, sMethod);
                WfmDbHelper.WfmExecuteNonQuery(strCon, strSQL);
            }
            catch (Exception ex)
            {
                Result = ex.Message;
            }

            return Result;
        }

        /// <summary>
        /// 영역을 수정하는 함수 
        /// </summary>
        /// <returns>Result 리턴값</returns>
        private string UpdateAreaInfo()
        {
            string Result = "SUCC";

            string curCenter = CurCenter;
            string strCon = ConnectString;

            string sAreaID = Request["id"] != null ? Request["id"] : "";
            string sAreaName = Request["name"] != null ? Request["name"] : "";
            string sAreaDesc = Request["desc"] != null ? Request["desc"] : "";

            // Passing the area's own code excludes that record, so saving an area under its
            // current name is not treated as a conflict.
            if (CheckExistName(strCon, curCenter, sAreaID, sAreaName))
            {
                return "Name is already used";
            }

            // An id that matches no row updates nothing and raises no error, so the result is
            // still "SUCC".
            string strSQL = " UPDATE SMC_AREA_CODE_INFO SET AREA_NAME = @name, REMARK = @remark "
                + "WHERE CENTER_ID = @center AND AREA_CODE = @area ";

            SqlParameter[] arParam = 
            {
                new SqlParameter("@center", curCenter),
                new SqlParameter("@area", sAreaID),
                new SqlParameter("@name", sAreaName),
                new SqlParameter("@remark", sAreaDesc)
            };

            try
            {
                WfmDbHelper.WfmExecuteNonQuery(strCon, strSQL, arParam);

                string sMethod = string.Format("Division - Division ID: {0}", sAreaID);

                strSQL = CommLib.SendLog(AdminID, (int)LogMethod.Update, sMethod);
                WfmDbHelper.WfmExecuteNonQuery(strCon, strSQL);
            }
            catch (Exception ex)
            {
                Result = ex.Message;
            }

            return Result;
        }

        /// <summary>
        /// Area를 삭제하는 함수
        /// </summary>
        /// <returns>Result 리턴값</returns>
        private string DeleteAreaInfo()
        {
            string Result = "SUCC";

            string sAreaID = Request["id"] != null ? Request["id"] : "";
            string strSQL;

            string strCon = ConnectString;
            string curCenter = CurCenter;

            // 하부 상담 단위가 있으면 먼저 삭제하라고 메시지 처리
            int nChild = HasChild(strCon, curCenter, sAreaID);

            // Any count above zero stops the delete. The message template from the resources is
            // filled with the resource text for "Group_Primary".
            if (nChild > 0)
            {
                string stmp = m_sManager.GetStringRes("Msg_DeleteSubFirst");
                return string.Format(stmp, m_sManager.GetStringRes("Group_Primary"));
            }

            try
            {
                strSQL = "DELETE SMC_AREA_CODE_INFO WHERE CENTER_ID = @center "
                    + "AND AREA_CODE = @area ";

                SqlParameter[] arParam = 
                {
                    new SqlParameter("@center", curCenter ?? ""),
                    new SqlParameter("@area", sAreaID)
                };

                // The delete and its log entry share one try. A failure in either one returns the
                // exception message as the result.
                WfmDbHelper.WfmExecuteNonQuery(strCon, strSQL, arParam);

                string sMethod = string.Format("Division - : {0}", sAreaID);

                strSQL = CommLib.SendLog(AdminID, (int)LogMethod.Delete, sMethod);
                WfmDbHelper.WfmExecuteNonQuery(strCon, strSQL);
            }
            catch (Exception ex)
            {
                Result = ex.Message;
            }

            return Result;
        }

        /// <summary>
        /// 하부 상담 단위가 있는지 검색
        /// </summary>
        /// <param name="Conn">DB연결 스트링</param>
        /// <param name="Center">Center ID</param>
        /// <param name="AreaId">Area Id</param>
        /// <returns>하부 상담 단위 갯수</returns>
        private int HasChild(string Conn, string Center, string AreaId)
        {
            // This counts the agent-group rows of this center and area whose SECOND_GID equals the
            // fixed marker. COUNT returns an int, so the cast on the scalar holds even when there
            // are no rows.
            string strSQL = "SELECT COUNT(PRIMARY_GID) CT FROM SMC_AGENT_GROUP_INFO WHERE CENTER_ID = @center"
                + " AND AREA_CODE = @area "
                + " AND SECOND_GID = '*****' ";

            SqlParameter[] arParam = 
            {
                new SqlParameter("@center", Center ?? ""),
                new SqlParameter("@area", AreaId ?? "")
            };

            int nChild = (int)WfmDbHelper.WfmExecuteScalar(Conn, strSQL, arParam);
            return nChild;
        }

        /// <summary>
        /// Returns true when another area in the same center already has DivisionName. DivisionID
        /// is either the marker "INSERT" or the code of the area being edited, which is left out of
        /// the count.
        /// </summary>
        private bool CheckExistName(string Conn, string Center, string DivisionID, string DivisionName)
        {
            // When DivisionID is "INSERT" no code filter is added. Otherwise the area's own row is
            // skipped.
            string WhereStr = (DivisionID == "INSERT") ? "" : " AND AREA_CODE <> @area";

            string strSQL = " SELECT COUNT(AREA_NAME) CNT FROM SMC_AREA_CODE_INFO WHERE CENTER_ID = @center{0} AND AREA_NAME = @name ";
            // Only the fixed fragment is formatted into the SQL. The user-supplied values stay in
            // parameters.
            strSQL = string.Format(strSQL, WhereStr);

            SqlParameter[] arParam = 
            {
                new SqlParameter("@center", Center ?? ""),
                new SqlParameter("@area", DivisionID ?? ""),
                new SqlParameter("@name", DivisionName ?? "")
            };

            return ((int)WfmDbHelper.WfmExecuteScalar(Conn, strSQL, arParam) > 0);
        }

        private static string JsonEscape(string value)
        {
            StringBuilder sb = new StringBuilder();
            foreach (char c in value ?? "")
            {
                if (c == '"' || c == '\\' || c == '<' || c == '>' || c == '&' || c == '\'' || c < 0x20 || c == '\u2028' || c == '\u2029')
                    sb.AppendFormat("\\u{0:x4}", (int)c);
                else
                    sb.Append(c);
            }
            return sb.ToString();
        }

        /// <summary>
        /// This is set from StrManager at the start of Page_Load and is read only by DeleteAreaInfo
        /// for its message text.
        /// </summary>
        private WFM70.Lib.StringManager m_sManager;

    }
}
