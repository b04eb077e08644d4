/*
 * Tracks logged-in users in a Hashtable whose keys are hyphen-joined user keys, and encodes each
 * user's state in UserInfoData.LoginTime. Entries with a login year after 2005 count as active.
 * ReplaceUser and ResortUsers mark entries inactive by writing fixed past times, which
 * IsValidRequest later reads back as return codes. IsFull expires stale entries first, then counts
 * the active users of one type against UserLimite.
 */
using System;
using System.Collections;
using System.Web;
using WFM70.Lib;

namespace WFM70
{
	/// <summary>
	/// LoginUserPool에 대한 요약 설명입니다.
	/// </summary>
	public class LoginUserPool
	{
		private Hashtable m_aLoginUser = null;
		private int m_nUserLimite = -1;
		
		public LoginUserPool()
		{
			m_aLoginUser = new Hashtable();
		}

		public int UserLimite
		{
			get { return m_nUserLimite;} 
			set { m_nUserLimite = value;	}			
		}
		
		public int CurrentUserCount
		{
			get {return m_aLoginUser.Count;}
		}
		
		public void AddUser(string UserKey, UserInfoData UserData)
		{
			if(m_aLoginUser.ContainsKey(UserKey))
			{
				m_aLoginUser[UserKey] = UserData;				
				return;
			}
			
			m_aLoginUser.Add(UserKey, UserData);
		}
		
		private string IndexOfUser(string UserKey)
		{
			string sUser="";
			
			// Everything before the last hyphen is the prefix shared by keys of the same user; no
			// hyphen, or a hyphen at index 0, returns an empty string.
			int nIndex = UserKey.LastIndexOf("-");
			
			if(nIndex < 1)				
				return sUser;

		    string sTmp = UserKey.Substring(0, nIndex);
			string sTmp1="";				
			
			int nLen = sTmp.Length;
			
			foreach(string key in m_aLoginUser.Keys)
			{				
                if(key.Length < nLen)
                    continue;
                sTmp1 = key.Substring(0, nLen);
                if(sTmp.Equals(sTmp1))
				{
					// The first prefix match is kept as a fallback, but an active match replaces
					// it and stops the scan. Hashtable order decides which inactive key is chosen.
					if(sUser.Length == 0)
						sUser = key;
					if(((UserInfoData)m_aLoginUser[key]).LoginTime.Year > 2005)
					{
						sUser = key;
						break;
					}
				}
			}
			
			return sUser;			
		}
		
		public void ReplaceUser(string UserKey, UserInfoData NewUser, string ByWhom)
		{			
			string sTmp = IndexOfUser(UserKey);
			
			if(sTmp.Length>0)
			{
				UserInfoData uiOld = (UserInfoData)m_aLoginUser[sTmp];
				// Marks the displaced entry with a fixed time that IsValidRequest reports as 1,
				// records who replaced it, then stores the new user under the requested key.
				DateTime tm = new DateTime(2003, 12, 25, 22, 35, 5, 15);
				uiOld.LoginTime = tm;
				uiOld.ReservData = ByWhom;
				
				AddUser(UserKey, NewUser);
			}
		}
		
		public void RemoveUser(string User)
		{
			if(m_aLoginUser.ContainsKey(User))
				m_aLoginUser.Remove(User);
		}				
		
		public UserInfoData GetUser(string UserKey)
		{
			UserInfoData uData = null;
			
			if(m_aLoginUser.ContainsKey(UserKey))
			{
				uData = (UserInfoData)m_aLoginUser[UserKey];
			}
			
			return uData;
		}
		
		public bool IsLogedIn(string UserKey)
		{
			bool bRet=false;

			string sTmp = IndexOfUser(UserKey);
			
			if(sTmp.Length>0)
			{
				if(((UserInfoData)m_aLoginUser[sTmp]).LoginTime.Year > 2005)
					bRet = true;
			}
			
			return bRet;
		}
		
		public bool IsFull(string Type)
		{
			ResortUsers();
			
			int nUser=0;
			// Example: Type A matches keys containing -A-, such as u1-A-1, but not u1-AB-1.
			string sTemp = "-"+Type+"-";
			
			UserInfoData uData=null;
            DateTime tm;
            foreach(string key in m_aLoginUser.Keys)
			{
				if(key.IndexOf(sTemp) != -1)
				{
					uData = (UserInfoData)m_aLoginUser[key];
					
					tm = uData.LoginTime;

					if(tm.Year > 2005)
						nUser++;
				}
			}
			
			return (nUser>=m_nUserLimite);
		}
		
		public int IsValidRequest(string UserKey, DateTime LoginTime)
		{
			int nRet=0; //trust
			UserInfoData uData = null;
			
			// Returns 0 for a present entry with any other login year, -1 for one expired by
			// ResortUsers, 1 for one displaced by ReplaceUser, and 2 when the key is absent.
			if(m_aLoginUser.ContainsKey(UserKey))
			{
				uData = (UserInfoData)m_aLoginUser[UserKey];
				DateTime tm = uData.LoginTime;
			
				if(tm.Year == 1975)
					nRet = -1; //return_nouser
				else if(tm.Year == 2003)
					nRet = 1; //return_dualuser
			}
			else
			{
				nRet=2; //after_Admin_reset
			}
			return nRet;
		}
		
		private void ResortUsers()
		{			
			DateTime dtNow = DateTime.Now;
			// Session.Timeout is in minutes and is added with AddMinutes; without a session, 20 is
			// used. Example: with a timeout of 20, a login at 10:00 and now at 10:25, 10:20 is
			// before now, so the entry expires.
			int nMaxSecs =20;
			
			if(HttpContext.Current.Session!=null)
				nMaxSecs = HttpContext.Current.Session.Timeout;
			
			ArrayList alTemp = new ArrayList();
			
			UserInfoData uData=null;
			foreach(string key in m_aLoginUser.Keys)
			{
				uData = (UserInfoData)m_aLoginUser[key];
				DateTime tm = uData.LoginTime;
				DateTime DT4Passed = tm.AddMinutes(nMaxSecs);
				int nPassed = DateTime.Compare(DT4Passed, dtNow);
				
				if(nPassed < 0)						
				{
					// Expired entries stay in the table; only their LoginTime is replaced, with a
					// fixed past time that IsValidRequest reports as -1.
					alTemp.Add(key);										
				}
			}
			
			foreach(string key in alTemp)
			{
				uData = (UserInfoData)m_aLoginUser[key];
				DateTime tm = new DateTime(1975, 12, 25, 22, 35, 5, 15);
				uData.LoginTime = tm;
			}

		}
		
		public string ListOfUser()
		{
			string str="";
			
			foreach(string key in m_aLoginUser.Keys)
			{
				str += " ["+key+"]" ;
			}
			
			return str;
		}
	}
}
