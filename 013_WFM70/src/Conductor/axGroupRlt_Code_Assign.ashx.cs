/*
 * Reads and replaces the set of result codes assigned to one split, identified by the session's
 * center plus the ds, gp and sp request values. tp 's' returns the assigned 'code1;code2' keys as
 * JSON from GetCompCodeList. Any other tp runs SaveCompCodes, which deletes the split's existing
 * rows and inserts the posted codes through ModeCompCode only if that delete succeeded.
 * sDeleteError carries a delete failure message back to SaveCompCodes.
 */
using System;
using System.Data.SqlClient;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// axGroupRlt_Code_Assign의 요약 설명입니다.
	/// </summary>
	public class axGroupRlt_Code_Assign : WFM70.Conductor.ConBasePage
	{
		private string sDeleteError = "";

		private void Page_Load(object sender, System.EventArgs e)
		{
			string sType = (Request["tp"] != null ? Request["tp"] : "");
			string sResult = "SUCC";

			if(sType == "s") {		// 배정된 Completion Code List 가져오기
				sResult = GetCompCodeList();
			}
			else {					// Completion Code List 배정(적용)
				sResult = SaveCompCodes();
			}

			Response.Clear();
			Response.Write(sResult);
			Response.End();
		}

		/// <summary>
		/// HTML 컨트롤의 화면상 페이지 구성을 위해 사용되기 때문에 이 메서드의 
		/// 내용을 코드 편집기로 수정하지 마세요.
		/// </summary>
		protected override void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET Web Forms 디자이너에 필요합니다.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// 디자이너 지원에 필요한 메서드입니다. 
		/// 이 메서드의 내용을 코드 편집기로 수정하지 마세요.
		/// </summary>
		private void InitializeComponent()
		{
			this.Load += new System.EventHandler(this.Page_Load);
		}

		private string SaveCompCodes()
		{
			string sResult = "SUCC";
			string sDivision = (Request["ds"] != null ? Request["ds"] : "");
			string sGroup = (Request["gp"] != null ? Request["gp"] : "");
			string sSplit = (Request["sp"] != null ? Request["sp"] : "");

			// 기존의 Completion Code 배정 내역 삭제
			if(DeleteOldCodes(sDivision, sGroup, sSplit))
				sResult = ModeCompCode(sDivision, sGroup, sSplit);
			else
				sResult = sDeleteError;

			return sResult;
		}

		private bool DeleteOldCodes(string Division, string Group, string Split)
		{
			bool result = false;
			string conn = ConnectString;
			string center = CurCenter;

			string sSQL = @"
DELETE SMC_GROUP_RESULT_CODE 
WHERE CENTER_ID='{0}' AND AREA_CODE='{1}' AND PRIMARY_GID='{2}' AND SECOND_GID='{3}' ";
			sSQL = string.Format(sSQL, SqlText(center), SqlText(Division), SqlText(Group), SqlText(Split));

			try {
				WfmDbHelper.WfmExecuteNonQuery(conn, sSQL);
				result = true;
			} catch(Exception ex) {
				sDeleteError = ex.Message;
				result = false;
			}

			return result;
		}

		private string ModeCompCode(string Division, string Group, string Split)
		{
			string result = "SUCC";
			// codes holds 'code1;code2' keys joined by '^'. An empty value returns an empty string
			// after the old assignments are already deleted, so the split is left with none.
			string sValue = (Request["codes"] != null ? Request["codes"] : "");

			if(sValue.Length == 0) return "";

			string sCenter = CurCenter;
			string sConn = ConnectString;

			string[] codeValue = sValue.Split('^');
			for(int i=0; i<codeValue.Length; i++)
			{
				codeValue[i] = string.Format("'{0}'", SqlText(codeValue[i]));
			}
			string sCodes = string.Join(",", codeValue);

			// Only keys found in SMC_GROUP_RESULT_CODE_INFO are inserted, each with USE_CHK 'Y';
			// unknown keys add no row. For example, codes 'A1;01^A1;02' becomes IN
			// ('A1;01','A1;02').
			string sSQL = @"
INSERT INTO SMC_GROUP_RESULT_CODE (CENTER_ID, AREA_CODE, PRIMARY_GID, SECOND_GID, RESULT_CODE1, RESULT_CODE2, USE_CHK)
SELECT '{0}' CENTER, '{1}' AREA, '{2}' PGRP, '{3}' SGRP, RESULT_CODE1, RESULT_CODE2, 'Y' UCHK
FROM SMC_GROUP_RESULT_CODE_INFO WHERE RESULT_CODE1+';'+RESULT_CODE2 IN ({4})";
			sSQL = string.Format(sSQL, SqlText(sCenter), SqlText(Division), SqlText(Group), SqlText(Split), sCodes);

			try {
				Lib.WfmDbHelper.WfmExecuteNonQuery(sConn, sSQL);
			} catch(Exception ex) {
				result = ex.Message;
			}

			return result;
		}

		private string GetCompCodeList()
		{
			string sCenter = (Request["ds"] != null ? Request["ds"] : "");	// 선택된 Center
			string sDivision = (Request["gp"] != null ? Request["gp"] : "");// 선택된 Area
			string sGroup = (Request["sp"] != null ? Request["sp"] : "");	// 선택된 Pri.ACD
			string sCurrentCenter = CurCenter;	// 로그인한 계정의 소속 Center
			string sConn = ConnectString;

			string sSQL = @"
SELECT RESULT_CODE1+';'+RESULT_CODE2 CID FROM SMC_GROUP_RESULT_CODE
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND PRIMARY_GID = '{2}' AND SECOND_GID = '{3}' ";
			// Rows are filtered by the session's center, with ds, gp and sp as area, primary and
			// second group, the same keys that DeleteOldCodes and ModeCompCode use.
			sSQL = string.Format(sSQL, SqlText(sCurrentCenter), SqlText(sCenter), SqlText(sDivision), SqlText(sGroup));

            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            sb.Append("{ \"codes\":[");

            using (SqlDataReader dr = WfmDbHelper.WfmExecuteReader(sConn, sSQL))
            {
				while(dr.Read()) {
					sb.Append("\""+dr["CID"].ToString()+"\",");
				}
            }

			// A final empty string closes the array after the comma left by the last code, so the
			// array holds at least one entry even when nothing is assigned.
			sb.Append("\"\"] }");

			return sb.ToString();
		}

		// SQL 문자열 리터럴에 넣을 값의 따옴표 처리
		private static string SqlText(string value)
		{
			return value == null ? value : value.Replace("'", "''");
		}

	}
}
