/*
 * Keeps an in-memory table of logged-in users keyed by a user key string, with a settable user
 * limit, and builds space-padded banner strings for the softswitch. Add, replace, remove and
 * refresh take LPOOL_LOCK and update the cached count. PickupUser and ReleaseUser set and clear a
 * per-user in-use flag together with its session ID. A user counts as active only if its
 * LastAccessTime is within the last ten minutes: Refresh drops older entries, and IsFull does not
 * count them.
 */
using System;
using System.Collections;
using System.Diagnostics;

namespace WFM70.Lib
{
	/// <summary>
	/// LoginUserPool에 대한 요약 설명입니다.
	/// </summary>
	public class LoginUserPool
	{
		/// <summary>
		/// LPOOL_LOCK guards changes to the table; LPOOL_BEINUSE_LOCK guards only the check-and-set
		/// of the in-use flag in PickupUser.
		/// </summary>
		private object LPOOL_LOCK = new Object();
		private object LPOOL_BEINUSE_LOCK = new Object();

		// LoginID == Hashtable
		private Hashtable _UserHash = new Hashtable();
		/// <summary>
		/// Cached total, recounted from the table after add, replace and refresh and decremented on
		/// remove; PickupUser compares it with the limit.
		/// </summary>
		private int _userCnt;
		private int _UserLimite;
		/// <summary>
		/// Holds the copy made by the most recent AddUser call.
		/// </summary>
		private UserInfoData userInfo;

		public int UserLimite
		{
			set{ _UserLimite = value; }
			get{ return _UserLimite; }
		}

		/// <summary>
		/// Works on a key snapshot from GetIds, because removing from a Hashtable while enumerating
		/// its Keys would throw. GetIds takes the same lock, and Monitor locks are reentrant, so
		/// the nested call does not block.
		/// </summary>
		public void Refresh()
		{
			DateTime remTime = DateTime.Now.AddMinutes( -10 ) ;
			lock ( LPOOL_LOCK )
			{
				string[] ids = this.GetIds();
				foreach ( string id in ids )
				{
					UserInfoData user = (UserInfoData) _UserHash[ id ];

					if ( user.LastAccessTime < remTime )
					{
						this._UserHash.Remove( id );
					}
				}
				_userCnt = _UserHash.Count;
			}
		}

		public int Count
		{
			get{ return _UserHash.Count; }
		}

		public string[] GetIds()
		{
			lock ( LPOOL_LOCK )
			{
				// The array is sized inside the lock, so the fill loop below matches the number of
				// keys.
				string[] ids = new string[ Count ]; 
				int i = 0;
				foreach ( string id in _UserHash.Keys )
				{
					ids[i++] = id;
				}
				return ids;
			}
		}

		public UserInfoData[] GetUsers()
		{
			UserInfoData[] users = new UserInfoData[ Count ];
			int i = 0;
			foreach ( UserInfoData user in _UserHash.Values )
			{
				users[i++] = user;
			}
			return users;
		}

		public bool IsLogedIn( string user )
		{
			return _UserHash.ContainsKey( user );
		}

		public UserInfoData GetUser( string user )
		{
			return (UserInfoData) _UserHash[user];
		}

		/// <summary>
		/// Removing any old entry first keeps Add from throwing on a duplicate key. Unlike AddUser,
		/// this stores the caller's object itself. proceName appears only in the trace line.
		/// </summary>
		public void ReplaceUser( string sUserKey, UserInfoData sUser, string proceName )
		{
			lock ( LPOOL_LOCK )
			{
				if ( _UserHash.ContainsKey( sUserKey ) )
				{
					_UserHash.Remove( sUserKey );
				}
				_UserHash.Add( sUserKey, sUser );
				sUser.LastAccessTime = DateTime.Now;
				_userCnt = _UserHash.Count;

				Trace.WriteLine(string.Format("*** REPLACE TOTAL:{0}, LOGIN_ID:{1}, SOFTSWITCH:{2}", _userCnt, sUserKey, proceName  ));
			}
		}
		
		/// <summary>
		/// Stores a new copy under uinfo.UserKey; the user argument becomes the copy's first
		/// LoginID and is then overwritten. Hashtable.Add throws on an existing key, so callers
		/// check IsLogedIn first.
		/// </summary>
		public void AddUser( string user, UserInfoData uinfo )
		{
			lock ( LPOOL_LOCK )
			{
				userInfo = new UserInfoData( user );
				userInfo.ModuleType = uinfo.ModuleType;
				userInfo.LoginID = uinfo.LoginID;
				userInfo.UserKey = uinfo.UserKey;
				userInfo.SessionID = uinfo.SessionID;
				userInfo.ConnString = uinfo.ConnString;
				userInfo.UserName = uinfo.UserName;
				userInfo.UserLevel = uinfo.UserLevel;
				userInfo.LoginTime = uinfo.LoginTime;
				userInfo.ServerIP = uinfo.ServerIP;
				userInfo.LastAccessTime = DateTime.Now;

				_UserHash.Add( uinfo.UserKey, userInfo );
				_userCnt = _UserHash.Count;
			}
		}

		/// <summary>
		/// An unknown key does nothing.
		/// </summary>
		public void RemoveUser( string user )
		{
			lock ( LPOOL_LOCK )
			{
				if ( _UserHash.ContainsKey( user ) )
				{
					_UserHash.Remove( user );
					Trace.WriteLine( string.Format("*** REMOVE TOTAL:{0}, LOGIN_ID:{1}", --_userCnt, user ) );
				}
			}
		}

		/// <summary>
		/// Counts only entries of this module type active in the last ten minutes. For example,
		/// with a limit of 5, four active CO users and one idle for 12 minutes give cnt 4, so the
		/// pool is not full. A limit of 0 always reports full.
		/// </summary>
		public bool IsFull( string moduleType )
		{
			int cnt = 0;
			lock ( LPOOL_LOCK )
			{
				string[] ids = GetIds();
				foreach ( string id in ids )
				{
					UserInfoData user = (UserInfoData) _UserHash[ id ];

					if ( user.ModuleType == moduleType && user.LastAccessTime > DateTime.Now.AddMinutes( -10 ) )
					{
						cnt++;
					}
				}
			}
			if ( cnt >= _UserLimite )
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		// 유저 픽 할 경우 중복 처리 방식 결정
		// 0 : Normal
		// -1 : Already
		// -2 : No Such a
		// -3 : Limitation
		public int PickupUser( string user, string sid, bool isWhisperChk, string whisperModuleType, string whisperName, string whisperWD, string whisperDN )
		{
			// For a known key, the first caller claims it and gets 0, and later callers get -1.
			// For an unknown key, the result is -2 below the limit and -3 at or above it.
			int retResult = 0;

			if ( _UserHash.ContainsKey( user ) )
			{
				lock ( LPOOL_BEINUSE_LOCK )
				{
					if ( GetUser(user).BeinInUse == false ) 
					{
						GetUser(user).BeinInUse = true;
						GetUser(user).SessionID = sid;
						retResult = 0;
					}
					else
					{
						retResult = -1;
					}
				}
			}
			else
			{
				if ( _userCnt < _UserLimite )
				{
					retResult = -2;
				}
				else
				{
					retResult = -3;
				}
			}

			return retResult;
		}

		// 일단 이용중이던 유저가 그만 둘 경우 ...????
		public void ReleaseUser( string user )
		{
			// Clears the flag and the session ID only when the entry is in use.
			lock ( LPOOL_LOCK )
			{
				UserInfoData tempInfo = GetUser( user );
				if ( tempInfo.BeinInUse )
				{
					tempInfo.BeinInUse = false;
					tempInfo.SessionID = string.Empty;
				}
			}
		}

		// 이서블리..리턴..
		public static string CompatibilityFormat( string key, string serverIP, string userLevel, string userName, string sAgentID, string ModuleType, string curMilli )
		{
			// Cuts curMilli.Length + ModuleType.Length + 1 characters from the end of the key.
			string banner = string.Format( "lcu;{0}", key.Substring( 0, key.Length - curMilli.Length - ModuleType.Length - 1 ) );
			// Level "9" becomes "40.0"; any other level becomes "30.0".
			banner += string.Format( ";{0}.0", ( userLevel.Equals("9") ? "40" : "30" ) );
			banner += string.Format( ";{0};{1};{2}", "wfm", userName, currTimeStr() );
			// CenterVu 소프트스위치가 파라미터 사이즈가 고정되어 있기 때문에 이러한 식으로 처리해줌.
			banner += string.Format( "; \r\nTDATA {0} @ {1}@32070;{2};1;0;{3}" + "                  " + "    " + "         " + "                             ", serverIP, serverIP, ModuleType, sAgentID, CommLib.BuildPacket( "NT", "MC", "ok" ) );

			return banner;
		}

		public static string CompatibilityFormat_v310( string key, string serverIP, 
			string userLevel, string userName, string sAgentID, string ModuleType, 
			string curMilli, string whisperModuleType, string whisperName, string whisperWD, string whisperDN )
		{
			// 유저 키로부터 Module Type을 추출해냄...
			string ModuleTypetemp = key.Substring( key.Length - 6, 2 );
			// CO, WM and GW map to 60, 70 and 80; any other two characters pass through unchanged.
			if ( ModuleTypetemp == "CO" )
			{
				ModuleTypetemp = "60";
			}
			else if ( ModuleTypetemp == "WM" )
			{
				ModuleTypetemp = "70";
			}
			else if ( ModuleTypetemp == "GW" )
			{
				ModuleTypetemp = "80";
			}

			string banner = string.Format( "lcu;{0}", key.Substring( 0, key.Length - curMilli.Length - ModuleType.Length - 1 ) );
			banner += string.Format( ";{0}.0",  ModuleTypetemp ) ;
			banner += string.Format( ";{0};{1};{2}", "wfm", userName, currTimeStr() );
			// CenterVu 소프트스위치가 파라미터 사이즈가 고정되어 있기 때문에 이러한 식으로 처리해줌.
			banner += string.Format( "; \r\nTDATA {0} @ {1}@32070;{2};1;0;{3}" +"                                                                           FEATUREC "+ whisperModuleType + " "+ whisperName + " "  + "70", serverIP, serverIP, ModuleTypetemp, sAgentID, CommLib.BuildPacket( "NT", "MC", "ok" ) );

			return banner;
		}


		// 라이센본 건수를 초과하는 경우 이서블리 리턴..
		public static string CompatibilityFormatForLimit( string key, string serverIP, string userLevel, string userName, string sAgentID, string ModuleType, string curMilli )
		{
			// Same as CompatibilityFormat except for the shorter padding after the TDATA fields.
			string banner = string.Format( "lcu;{0}", key.Substring( 0, key.Length - curMilli.Length - ModuleType.Length - 1 ) );
			banner += string.Format( ";{0}.0", ( userLevel.Equals("9") ? "40" : "30" ) );
			banner += string.Format( ";{0};{1};{2}", "wfm", userName, currTimeStr() );
			// CenterVu 소프트스위치가 파라미터 사이즈가 고정되어 있기 때문에 이러한 식으로 처리해줌.
			banner += string.Format( "; \r\nTDATA {0} @ {1}@32070;{2};1;0;{3}" +"                                                                         " , serverIP, serverIP, ModuleType, sAgentID, CommLib.BuildPacket( "NT", "MC", "ok" ) );

			return banner;
		}

		/// <summary>
		/// Local time as year/month/day and hours:minutes:seconds, followed by trailing spaces.
		/// </summary>
		public static string currTimeStr()
		{
			DateTime ctime = DateTime.Now;
			return ctime.ToString("yyyy/MM/dd HH:mm:ss       ");
		}
	}
}
