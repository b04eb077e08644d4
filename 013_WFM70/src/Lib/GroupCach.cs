/*
 * Caches one DataSet per center listing every sub group with its area and primary group, and
 * answers group name lookups from it. All methods build the same cache key from the center,
 * center_CC_Group. InsertCacheGroup is the only place that queries the database and stores the
 * result. GetGroupNames and ExGetGroupNames load the data on a cache miss; GetLastGroupName never
 * does.
 */
using System;
using System.Web;
using System.Data;

namespace WFM70.Lib
{
	/// <summary>
	/// GroupCach에 대한 요약 설명입니다.
	/// </summary>
	public class GroupCach
	{
		public GroupCach()
		{
		}
		public static void SetGroupCache(string center, string connstr)
		{
			string dsKey = string.Format("{0}_CC_Group", center);
			HttpContext ctx = System.Web.HttpContext.Current;
			// Loads only when the key is absent; an existing entry is left as it is.
			if(ctx.Cache[dsKey]==null)
				InsertCacheGroup(center, connstr, dsKey);
		}
		public static void RefreshCacheGroup(string center, string connstr)
		{
			string dsKey = string.Format("{0}_CC_Group", center);
			HttpContext ctx = System.Web.HttpContext.Current;
			// A center with nothing cached is not loaded here; SetGroupCache or a lookup must load
			// it first.
			if(ctx.Cache[dsKey]!=null)
			{
				ctx.Cache.Remove(dsKey);
				InsertCacheGroup(center, connstr, dsKey);
			}
		}

		private static string EscapeQuote(string value)
		{
			// Doubles single quotes so the value stays inside the quoted literal it is formatted
			// into; null passes through.
			return value == null ? null : value.Replace("'", "''");
		}
		
		private static void InsertCacheGroup(string center, string connstr, string gid)
		{			
			// B is the primary group row itself, picked by the fixed SECOND_GID value, and C is
			// every other row with the same area and primary group. Each result row has GID
			// area;primary;second and GNAME area name;primary name;sub name, sorted by GID.
			string strqry= @"
SELECT A.AREA_CODE+';'+B.PRIMARY_GID+';'+C.SECOND_GID GID, A.AREA_NAME+';'+B.GROUP_NAME+';'+C.GROUP_NAME GNAME, C.IO_TYPE
FROM SMC_AREA_CODE_INFO A, SMC_AGENT_GROUP_INFO B, SMC_AGENT_GROUP_INFO C
WHERE A.CENTER_ID='{0}' AND B.CENTER_ID='{0}' AND C.CENTER_ID='{0}'
  AND A.AREA_CODE=B.AREA_CODE AND A.AREA_CODE=C.AREA_CODE
  AND B.PRIMARY_GID=C.PRIMARY_GID AND B.SECOND_GID='*****'
  AND B.PRIMARY_GID=C.PRIMARY_GID AND C.SECOND_GID<>'*****'
ORDER BY A.AREA_CODE+';'+B.PRIMARY_GID+';'+C.SECOND_GID ";
			
			strqry=string.Format(strqry, EscapeQuote(center));
            
			using(DataSet ds = WfmDbHelper.WfmExecuteDataset(connstr, strqry))
			{
				// Stored under gid, which here is the cache key built by the caller, not a group
				// ID.
				System.Web.HttpContext.Current.Cache.Insert(gid, ds);
			}
		}
		
		/// <summary>
		/// Parameter order is connection string, then center, which is the reverse of
		/// SetGroupCache.
		/// </summary>
		public static string GetGroupNames(string connstr, string center, string gid)
		{			
			string gname="";
			string dsKey = string.Format("{0}_CC_Group", center);
			HttpContext ctx = System.Web.HttpContext.Current;
			
			if(ctx.Cache[dsKey]==null)
			{
				SetGroupCache(center, connstr);
			}
			string filterexprs="";
			DataRow[] rows;
            DataSet myGroup;
            string[] split;

            myGroup = (DataSet)ctx.Cache[dsKey];
			filterexprs = string.Format("GID='{0}'", EscapeQuote(gid));
			// Matches the whole GID exactly. Example: GNAME North;Sales;Team1 gives North / Sales
			// / Team1; no matching row gives an empty string.
			rows = myGroup.Tables[0].Select(filterexprs);

			if(rows.Length>0)
			{
				string jibsa = rows[0]["GNAME"].ToString();
				split = jibsa.Split(';');
                gname = String.Join(" / ", split);
			}
			return gname;
		}

		public static string GetLastGroupName(string center, string gid)
		{			
			string gname="";
			string dsKey = string.Format("{0}_CC_Group", center);
			HttpContext ctx = System.Web.HttpContext.Current;

			if(ctx.Cache[dsKey]==null)
				return "";

			string filterexprs="";
			DataRow[] rows;
			DataSet myGroup;
			string[] split;
			
			myGroup = (DataSet)ctx.Cache[dsKey];
			filterexprs = string.Format("GID='{0}'", EscapeQuote(gid));
			rows = myGroup.Tables[0].Select(filterexprs);

			if(rows.Length>0)
			{
				string jibsa = rows[0]["GNAME"].ToString();
				split = jibsa.Split(';');
				// Only the third part, the sub group name, is returned; fewer than three parts
				// gives an empty string.
				if(split.Length>2)
					gname = split[2];
			}
			return gname;
		}

		public static string[] ExGetGroupNames(string Center, string ConnStr, string[] SGid)
		{
			string[] sTmp = new string[SGid.Length];
			string dsKey = string.Format("{0}_CC_Group", Center);
			HttpContext ctx = System.Web.HttpContext.Current;

			DataSet myGroup = (DataSet)ctx.Cache[dsKey];
            
            if( myGroup == null )
            {
                InsertCacheGroup(Center, ConnStr, dsKey);
                myGroup = (DataSet)ctx.Cache[dsKey];
            }

			string filterexprs="";
			string gid="";

			for(int i=0; i<SGid.Length; i++)
			{
				// Takes the first row, in GID order, whose GID contains a semicolon followed by
				// the given ID. IDs with no such row, or whose row has fewer than three name
				// parts, leave a null slot in the result.
				filterexprs = ";"+SGid[i];
				foreach(DataRow aRow in myGroup.Tables[0].Rows)
				{
					gid = aRow["GID"].ToString();
					if(gid.IndexOf(filterexprs)!=-1)
					{
						string jibsa = aRow["GNAME"].ToString();
						string[] split = jibsa.Split(';');
						if(split.Length>2)
						{
							sTmp[i] = split[2];
							break;
						}
					}
				}
			}
			
			return sTmp;
		}

		
	}
}
