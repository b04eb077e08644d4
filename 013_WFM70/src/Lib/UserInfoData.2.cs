using System;

namespace WFM70.Lib
{
	/// <summary>
	/// 단일 로그인 유저에 대한 정보 구간이다. 
	/// 로그인 후 해당 유저의 모듈 변경에 대한 사항을 찾아내기가 귀찮아서 와일드 넘 단일 유저의 정보를 
	/// 포함하는 구간으로 정의하고 모듈 상관없이 다 받기로 한다.
	/// 또한 해당 정보는 Serialize 가능한 구조로 설정되었으므로, 함부로 수정하지 말 것..
	/// </summary>
	[Serializable]
	public class UserInfoData
	{
		[NonSerialized]
		private DateTime m_lastAccessTime;			// 글로벌 정보에 업데이트 가져오는 시간 정보임.. 이것은 ASP 단에서만 동작됨..
		private string m_LoginID;					// User Key 와 LoginID, ModuleType을 조합하면  
		private string m_UserKey;					// 로그인 유저에 대한 Key정보임.  <<--- LoginId-ModuleType-YYMMddHHmmss
		private string m_UserLevel = "9";			// default 값을 9로 설정해둠, 이유는 9레벨은 대시보드를 볼 수 없게 설정해 두었기 때문임.
		private string m_UserName;					// Logined User Name
		private string m_ConnString;				// DB connection informaion
		private string m_LoginCenter;				// center information
		private string m_ModuleType;				// WFM(WM, CO, ...)
		private string m_SessionID;					// 로그인 후 Session에 발행된 ID
		private string m_ServerIP;					// 접속 Server IP
		private DateTime m_LoginTime;				// 로그인 시간 
		private bool m_BeinInUse;					// 이용중 여부

		public DateTime LastAccessTime
		{
			set{ m_lastAccessTime = value; }
			get{ return m_lastAccessTime; }
		}

		public string UserKey
		{
			set{ m_UserKey = value; }
			get{ return m_UserKey; }
		}

		public string LoginID
		{
			set{ m_LoginID = value; }
			get{ return m_LoginID; }
		}
		public string UserLevel
		{
			set{ m_UserLevel = value; }
			get{ return m_UserLevel; }
		}

		public string UserName
		{
			set{ m_UserName = value; }
			get{ return m_UserName; }
		}

		public string ConnString
		{
			set{ m_ConnString = value; }
			get{ return m_ConnString; }
		}
		public string LoginCenter
		{
			set{ m_LoginCenter = value; }
			get{ return m_LoginCenter; }
		}
		public string ModuleType
		{
			set{ m_ModuleType = value; }
			get{ return m_ModuleType; }
		}
		public string SessionID
		{
			set{ m_SessionID = value; }
			get{ return m_SessionID; }
		}
		public string ServerIP
		{
			set{ m_ServerIP = value; }
			get{ return m_ServerIP; }
		}
		public DateTime LoginTime
		{
			set{ m_LoginTime = value; }
			get{ return m_LoginTime; }
		}
		public bool BeinInUse
		{
			set{ m_BeinInUse = value; }
			get{ return m_BeinInUse; }
		}

		/////////////////////
		// 생성자에서 로그인 유저 정보에 대한 Login ID 부분 중첩 처리 
		// 따라서 객체 생성시에 로그인 정보에 대한 정확한 값 부여가 있어야 한다.
		public UserInfoData( string userID )
		{
			m_LoginID = userID;
		}

		////////////////////////
		// 중복 로그인에 대한 Hashing Key는 통상 로그인 ID + 모듈 타입으로 설정한다.
		// 그럼으로써 단일 유저가 복수의 시스템에 집중할 경우 각각에 대한 제어를 가능하게 할 수 있다.
		public string GetUserKey()
		{
			return string.Format( "{0}-{1}", m_LoginID, m_ModuleType );
		}
	}
}
