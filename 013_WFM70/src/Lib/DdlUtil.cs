namespace WFM70.Lib
{
	using System;
	using System.Data.SqlClient;
	using System.Web;
	using System.Web.Security;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;

	using System.Data.Common;

	/// <summary>
	/// DdlUtil에 대한 요약 설명입니다.
	/// </summary>
	public class DdlUtil
	{
		/// <summary>
		/// I : 인바운드, O : 아웃바운드에 따른 그룹 리스트 조회(캠페인 설정 시 사용)
		/// </summary>
		public enum GroupIO
		{
			/// <summary>
			/// NotUse adds no IO_TYPE filter. Inbound filters on 'I' and OutBound on 'O'.
			/// </summary>
			NotUse = 0,
			Inbound = 1,
			OutBound = 2,
		}

		/// <summary>
		/// Campaign의 사용여부에 따른 Campaign 리스트 조회
		/// NotUse(0), NormalCampaign(1), WaitCampaign(3) 
		/// 정상캠페인, 캠페인대기공간
		/// </summary>
		public  enum CampaignUseChk
		{
			NotUse = 0,
			NormalCampaign = 1,
			WaitCampaign = 3,
		}

		public DdlUtil()
		{ }

		/// <summary>
		/// 쿼리 문자열 값의 작은따옴표 처리
		/// </summary>
		private static string Quote(string value)
		{
			// Doubles apostrophes so the value stays inside its quoted literal, e.g. ab'c becomes
			// ab''c. A null stays null and ends up as an empty literal ''.
			return value == null ? null : value.Replace("'", "''");
		}

		/// <summary>
		/// 센터코드에 따른 지역(센터 전체) 리스트 로딩
		/// </summary>
		/// <param name="center"></param>
		/// <param name="DDList"></param>
		/// <param name="bHasTotal"></param>
		public static void Fill_DdlArea(string center, string connstr, DropDownList DDList, bool bHasTotal)
		{
			// 지역리스트
			string query = "SELECT AREA_CODE, AREA_NAME "
				+ " FROM SMC_AREA_CODE_INFO "
				+ " WHERE CENTER_ID = '" + Quote(center) + "' "
				+ " ORDER BY AREA_NAME ASC ";

			CommLib.RetrieveDDL(connstr, DDList, query, "AREA_NAME", "AREA_CODE");

			// "All" carries "%", the value Fill_DdlCampaign treats as no filter. The dashed
			// placeholder carries an empty value. Either one goes in at index 0, above the loaded
			// rows.
			if (bHasTotal)	DDList.Items.Insert(0, new ListItem("All", "%"));
			else DDList.Items.Insert(0, new ListItem("----------------", ""));
		}

		/// <summary>
		/// 지역 리스트(센터 전체) 로딩
		/// </summary>
		/// <param name="center"></param>
		/// <param name="DDList"></param>
		public static void Fill_DdlArea(string center, string connstr, DropDownList DDList)
		{
			Fill_DdlArea(center, connstr, DDList, false);
		}
		
		/// <summary>
		/// 지역에 따른 1차그룹 리스트 로딩
		/// </summary>
		/// <param name="center"></param>
		/// <param name="DDList"></param>
		/// <param name="strAreaCode"></param>
		public static void Fill_DdlPrimaryGroup(string center, string connstr, DropDownList DDList, string strAreaCode)
		{
			Fill_DdlPrimaryGroup(center, connstr, DDList, strAreaCode, false, false);
		}

		/// <summary>
		/// 지역에 따른 1차그룹 리스트 로딩(둥록폼 EmpRegForm.aspx에서 콤마로 구분된 다중 리스트 출력용)
		/// </summary>
		/// <param name="center"></param>
		/// <param name="DDList"></param>
		/// <param name="strAreaCode"></param>
		public static void Fill_DdlPrimaryGroup(string center, string connstr, DropDownList DDList, string strAreaCode, bool bHasTotal)
		{
			Fill_DdlPrimaryGroup(center, connstr, DDList, strAreaCode, false, bHasTotal);
		}

		/// <summary>
		/// 1차 그룹에 따른 2차 그룹 리스트 로딩
		/// </summary>
		/// <param name="center"></param>
		/// <param name="DDList"></param>
		/// <param name="strAreaCode"></param>
		/// <param name="strPGIDCode"></param>
		public static void Fill_DdlSecondGroup(string center, string connstr, DropDownList DDList, string strAreaCode, string strPGIDCode)
		{
			Fill_DdlSecondGroup(center, connstr, DDList, strAreaCode, strPGIDCode, GroupIO.NotUse, false);
		}

		/// <summary>
		/// 1차 그룹에 따른 2차 그룹 리스트 로딩
		/// </summary>
		/// <param name="center"></param>
		/// <param name="DDList"></param>
		/// <param name="strAreaCode"></param>
		/// <param name="strPGIDCode"></param>
		public static void Fill_DdlSecondGroup(string center, string connstr, DropDownList DDList, string strAreaCode, string strPGIDCode, bool bUseOnly)
		{
			Fill_DdlSecondGroup(center, connstr, DDList, strAreaCode, strPGIDCode, GroupIO.NotUse, bUseOnly);
		}

		/// <summary>
		/// 지역에 따른 1차그룹 정보 로딩(2차 그룹 캠페인 설정시 로딩되는 1차 그룹 설정 드롭다운)
		/// </summary>
		/// <param name="center"></param>
		/// <param name="DDList"></param>
		/// <param name="strAreaCode"></param>
		public static void Fill_DdlPrimaryGroup(string center, string connstr, DropDownList DDList, string strAreaCode, bool bUseOnly, bool bHasTotal)
		{
			string andUse = "";


			// A row whose SECOND_GID is '*****' is taken as a primary group. Fill_DdlSecondGroup
			// excludes the same marker.
			string query = @"
SELECT PRIMARY_GID, GROUP_NAME FROM SMC_AGENT_GROUP_INFO 
WHERE CENTER_ID = '{0}' AND AREA_CODE = '{1}' AND SECOND_GID = '*****' {2} ORDER BY GROUP_NAME ";

			if (bUseOnly)
				andUse = "AND USE_CHK = 'Y'";

			// {2} is inserted as raw SQL, not as a quoted value. It is empty when bUseOnly is
			// false.
			query = string.Format(query, Quote(center), Quote(strAreaCode), andUse);

			CommLib.RetrieveDDL(connstr, DDList, query, "GROUP_NAME", "PRIMARY_GID");

			// No rows leaves the list empty and disabled, with no placeholder or "All" entry.
			if (DDList.Items.Count < 1) 
			{
				DDList.Enabled = false;
				return;
			} 
			DDList.Enabled = true;
			DDList.Items.Insert(0, new ListItem("----------------", ""));
			if (bHasTotal)
			{
				// "All" goes below the placeholder, so the placeholder stays the first, default
				// item.
				DDList.Items.Insert(1, new ListItem("All", "%"));
			}
		}

		/// <summary>
		/// 1차 그룹에 따른 2차 그룹 리스트 로딩
		/// 	 EmpRegForm, EmpSearchForm 배정화면에서 담당그룹 선택시 입/출선에 따른 그룹 리스트 필터링
		///  SettiongNActive(설정 - 그룹-캠페인 - AgentEdit) 에서 입/출선별로 보여짐.
		/// </summary>
		/// <param name="center"></param>
		/// <param name="DDList"></param>
		/// <param name="strAreaCode"></param>
		/// <param name="strPGIDCode"></param>
		public static void Fill_DdlSecondGroup(string center, string connstr, DropDownList DDList, string strAreaCode, string strPGIDCode, GroupIO groupIO, bool bUseOnly)
		{
			string query;
			

			query = "SELECT SECOND_GID, GROUP_NAME"
				   + " FROM SMC_AGENT_GROUP_INFO "
				   + " WHERE CENTER_ID = '" + Quote(center) + "' "
				   + " AND AREA_CODE = '" + Quote(strAreaCode) + "' "
				   + " AND PRIMARY_GID = '" + Quote(strPGIDCode) + "' "
				   + " AND SECOND_GID <> '*****' ";

			// NotUse matches no case, so groups of both IO types are listed.
			switch (groupIO)
			{
				case GroupIO.Inbound:
					query += " AND IO_TYPE = 'I' ";
					break;

				case GroupIO.OutBound:
					query += " AND IO_TYPE = 'O' ";
					break;
			}
			if (bUseOnly)
			{
				query += " AND (USE_CHK = 'Y') ";
			}

			query += " ORDER BY GROUP_NAME";

			CommLib.RetrieveDDL(connstr, DDList, query, "GROUP_NAME", "SECOND_GID");

			if (DDList.Items.Count < 1) 
			{
				DDList.Enabled = false;
				return;
			} 
			DDList.Enabled = true;
			// Unlike Fill_DdlArea, this has no "All" entry, and an empty result disables the list.
			DDList.Items.Insert(0, new ListItem("----------------", ""));
		}

		/// <summary>
		/// 캠페인타입 드롭다운 로딩
		/// </summary>
		/// <param name="DDList"></param>
		/// <param name="conn"></param>
		/// <param name="center"></param>
		/// <param name="showID"></param>
		public static void Fill_DdlCampType(DropDownList DDList, string conn, string center, bool showID)
		{
			Fill_DdlCampType(DDList, conn, center, showID, false);
		}

		/// <summary>
		/// 캠페인타입 드롭다운 로딩
		/// </summary>
		/// <param name="DDList"></param>
		/// <param name="conn"></param>
		/// <param name="center"></param>
		/// <param name="showID"></param>
		public static void Fill_DdlCampType(DropDownList DDList, string conn, string center, bool showID, bool all)
		{
			string query = "";
			string camptypeid = "";
			// With showID the type code follows the name, e.g. name "Sales" and type "S1" show as
			// "Sales [S1]".
			if( showID )
				camptypeid = "+' ['+CAMPAIGN_TYPE+']'";

			query = " SELECT CAMPAIGN_TYPE CTYPE, TYPE_NAME{0} CNAME FROM SMC_CAMPAIGN_TYPE WHERE CENTER_ID ='{1}' ORDER BY TYPE_NAME ";
			query = string.Format(query, camptypeid, Quote(center));

			CommLib.RetrieveDDL(conn, DDList, query, "CNAME", "CTYPE");
			if (all)
			{
				DDList.Items.Insert(0, new ListItem("All", "%"));
			}
		}

		/// <summary>
		/// 캠페인 리스트 로딩. ctid 에 따른 필터링, cmode, 캠페인 사용여부에 따른 필터링
		/// </summary>
		/// <param name="DDList"></param>
		/// <param name="conn"></param>
		/// <param name="center"></param>
		/// <param name="ctid"></param>
		/// <param name="topblank"></param>
		public static void Fill_DdlCampaign(DropDownList DDList, string conn, string center, string ctid, bool topblank)
		{
			// cmode "%" lists campaigns whatever their C1_USECHK_0 value.
			Fill_DdlCampaign(DDList, conn, center, ctid, topblank,"%");
		}
		public static void Fill_DdlCampaign(DropDownList DDList, string conn, string center, string ctid, bool topblank, string cmode)
		{
			string query = "";
			string campType = "";
			string campMode = "";
			// Only "%" skips a filter. Any other ctid or cmode, even an empty or null one, adds an
			// equality test.
			if( ctid != "%" )
				campType = "AND C8_CAMPCODE_0 = '" + Quote(ctid) + "'";

			if( cmode != "%" )
				campMode = "AND C1_USECHK_0 = '" + Quote(cmode) + "'";

			query = " SELECT C12_CAMPID_0 CTYPE, C32_CAMPNAME_0 CNAME FROM SMC_IODS_CAMPINFO WHERE C2_CENTERID_0 ='{0}' {1} {2} ORDER BY C32_CAMPNAME_0 ";
			query = string.Format(query, Quote(center), campType, campMode );
			
			CommLib.RetrieveDDL(conn, DDList, query, "CNAME", "CTYPE");
			if(topblank)
			{
				// The blank entry is added even when no campaigns load, and the list is never
				// disabled here.
				DDList.Items.Insert(0, new ListItem("", ""));
			}
		}
	}
}
