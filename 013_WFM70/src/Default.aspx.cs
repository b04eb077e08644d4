using System;
using System.Data.SqlClient;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using WFM70.Lib;

namespace WFM70
{
	/// <summary>
	/// Supervisor Web Login Default Page
	/// </summary>
	public class Default : Page
	{
		protected TextBox Edt_ID;
		protected TextBox Edt_Pwd;
		protected Literal Literal_Msg;
		protected Label lb_ErrMsg;
		protected ImageButton Btn_LoginOK;

		private StringManager m_sManager;
		private SystemInfo m_SysInfo;
		private LoginUserPool m_UserPool;

		private void Page_Load(object sender, EventArgs e)
		{
			if (Request.Params[ "ReturnUrl" ] != null)
			{
				//Session이 끊길 경우 loop을 방지하기 위해 특정페이지를 넘겨 줌 
				if ( Request.ContentType.Length < 5 )
				{
					Response.Redirect("~/Lib/SessionOut.htm", true );
				}
				else
				{
					Response.Clear();
					Response.Write("location.href = '../Lib/SessionOut.htm'");
					Response.End();
				}
			}

			Literal_Msg.Text = "";
			m_sManager = new StringManager( GetCurrentCulture() );
			m_SysInfo = GetSysInfo();
			m_UserPool = GetUserPool();

			// Softswitch로부터 Svr ip를 받는 설정에서 Directconnection Context Server IP는 Softswitch로부터 받는다.
			if ( Request["svrip"] != null )
			{
				m_SysInfo.IServerIP = Request["svrip"];
			}

			if ( ! IsPostBack )
			{
				// DB연결문자열 재설정.
				if ( !RecvFromSvrDbStr() )
				{
					Response.Redirect("~/Lib/ConStrError.html?svrp=" + m_SysInfo.IServerIP, true );
				}

				if ( Request.Cookies[ "LoginID" ] != null )
				{
					Edt_ID.Text = Request.Cookies[ "LoginID" ].Value.ToString();
				}
				Btn_LoginOK.Attributes[ "onclick" ] = "return clickLoginBtn();";
				Edt_ID.Attributes[ "onkeypress" ] = "if (event.keyCode == 13) { gEi('Edt_Pwd').focus(); return false;}";
				Edt_Pwd.Attributes[ "onkeypress" ] = "if (event.keyCode == 13) { return clickLoginBtn(); }";
			}
		}

		// Application에 등록된 System 정보를 Get해서 Return 
		// 없으면 신규 생성해서 넣어주고 Return
		private SystemInfo GetSysInfo()
		{
			SystemInfo systemInfo = null;

			if ( Application["System_Info"] == null )
			{
				systemInfo = new SystemInfo();
				Application["System_Info"] = systemInfo;
			}
			else
			{
				systemInfo = Application["System_Info"] as SystemInfo;
			}

			return( systemInfo );
		}

		// Application에 등록된 User Pool 정보를 Get해서 Return 
		// 없으면 신규 생성해서 넣어주고 Return
		private LoginUserPool GetUserPool()
		{
			LoginUserPool userpool = null;

			if ( Application["LoginUsers_Info"] == null )
			{
				userpool = new LoginUserPool();
				Application["LoginUsers_Info"] = userpool;
			}
			else
			{
				userpool = Application["LoginUsers_Info"] as LoginUserPool;
			}

			return( userpool );
		}

		// ACD_BASE_DATE값을 얻어온 후 AgentResourceCheck의 StartTime을 설정함
		private void SetMoniStartTime( string conn )
		{
			string strSQL = "SELECT STARTTIME FROM SMC_ENV ";

			string baseDate = (string)WfmDbHelper.WfmExecuteScalar( conn, strSQL );
			CommLib.SetMoniStartTime( baseDate );
		}

		// SMC_AGENT_INFO Table에서 관리자 정보를 조회하여 비밀번호와 레벨을 확인함
		private string GetRolesFormDb( string dbcon, string sCenter, string AdmID, string password )
		{
			string returnValue = "unavail";
			string adminName = "";
			string adminLevel = "9";		// 기본값은 0 ~ 9에서 9임
			string admPasword = "";
			string Query = "";

			Query = @"
SELECT AGENT_ID, isnull(PASSWORD,'') PASSWORD, AREA_CODE, AGENT_LEVEL, AGENT_NAME FROM SMC_AGENT_INFO 
WHERE AGENT_ID = '{0}' AND AGENT_SKILL = '999' AND USE_CHK = 'Y' ";

			Query = string.Format( Query, AdmID == null ? AdmID : AdmID.Replace( "'", "''" ) );

			using (SqlDataReader SDR = WfmDbHelper.WfmExecuteReader(dbcon, Query))
			{
				if ( SDR.Read() )
				{
					adminName = SDR["AGENT_NAME"].ToString();
					adminLevel = SDR["AGENT_LEVEL"].ToString();
					admPasword = SDR["PASSWORD"].ToString();
				}
			}

			// Base64 Encrypt
			MyBase64Code encrypt = new MyBase64Code();

			if( !encrypt.IsMatched(  password, admPasword ) )
			{
				return returnValue;
			}

			// NORMAL SUPERVISOR인 경우 sLevel==NORMAL_SUPERVISOR_LEVEL (or 10 이상 WFM)'
			if ( WfmLib.sTi(adminLevel, 9) > 4 )
			{
				return "9";
			}

			///////////////////////////
			// return value format made as like "ExWFM1;346;0"
			returnValue = string.Format("{0};{1};{2}",adminName, AdmID, adminLevel);

			return returnValue;
		}

		// Designer에서 Generate코드를 넣는 곳...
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
			this.Btn_LoginOK.Click += new System.Web.UI.ImageClickEventHandler(this.Btn_LoginOK_Click);
			this.Load += new System.EventHandler(this.Page_Load);

		}

		private bool NorSupervisorLogin(string conn, string sCenter, string user, string pass, ref string SuperName, ref string SuperLevel)
		{
			bool retVal = false;
			string focus = "";

			const int COMPONENT_Login_Name	= 0;
			const int COMPONENT_LEVEL		= 2;

			string tmp = GetRolesFormDb(conn, sCenter, user, pass);

			if ( tmp == "unavail" )
			{
				lb_ErrMsg.Text = m_sManager.GetStringRes("Msg_InvalidIDorPW");	// Invalid ID or Password
				if(Edt_ID.Text.Trim().Length ==0 )
				{
					focus = "gEi(\"Edt_ID\").focus();";
				}
				else
				{
					focus = "gEi(\"Edt_Pwd\").focus();";
				}

				Literal_Msg.Text = string.Format("<script type=\"text/javascript\">{0}</script>", focus);
				return retVal;
			}


			if ( tmp == "9" )
			{
				lb_ErrMsg.Text = m_sManager.GetStringRes("Msg_NoAuthority");	// Msg_NoAuthority = "Does not have Authority to Login"
				return retVal;
			}

			string[] SessionAdmin = tmp.Split(';');
			SuperName = SessionAdmin[COMPONENT_Login_Name];
			SuperLevel = SessionAdmin[COMPONENT_LEVEL];

			return true;
		}


		private void Btn_LoginOK_Click(object sender, System.Web.UI.ImageClickEventArgs e)
		{
			DateTime currTime = System.DateTime.Now;

			// DB 체크
			// 모듈 타입 체크
			// VDN LIST 체크  ( WFM 모듈인 경우만.. , 여기서는 WFM 모듈이 없으므로..)
			string id = Edt_ID.Text.Trim();
			string pw = Edt_Pwd.Text.Trim();
			string moduleType = "CO";  // CO, RS, WM, GW
			string sNode = "";
			string connection = "";

			// System info Check
			connection = m_SysInfo.DBConnection;
			sNode = m_SysInfo.IServerID;

			int userLimite = GetUserLimite( connection, moduleType );

			if ( userLimite != m_UserPool.UserLimite )
			{
				m_UserPool.UserLimite = userLimite;
			}

			// Supervisor Check
			string sName = "";
			string sLevel="9";
			bool retVal = NorSupervisorLogin( connection, sNode, id, pw, ref sName, ref sLevel );
			
			if ( ! retVal )
			{
				return;
			}

			// User key generate
			string loginID = id.ToLower();
			string userKey = string.Format( "{0}-{1}-{2}", loginID, moduleType, System.DateTime.Now.ToString("yyMMddHHmmss") ); 
			UserInfoData userInfo = new UserInfoData( loginID );
			userInfo.UserName = sName;
			userInfo.UserLevel = sLevel;
			userInfo.ConnString = connection;
			userInfo.LoginCenter = sNode;
			userInfo.ServerIP = m_SysInfo.IServerIP;
			userInfo.ModuleType = moduleType;
			userInfo.LoginTime = System.DateTime.Now;
			userInfo.UserKey = userKey;

			////////////////////////////////
			// LoginUsers에 글로벌 LoginUserPool정보 에서 User정보 Check
			// Login ID가 존재하면 기존 User를 제거하고... 새로운 User Add 
			// Login ID가 없으면 User Add
			if ( m_UserPool.IsLogedIn( userKey ) )
			{
				m_UserPool.ReplaceUser( userKey, userInfo, Request.UserHostName );
			}
			else
			{ 
				if ( m_UserPool.IsFull( moduleType ) )
				{
					lb_ErrMsg.Text = "Cannot connect to the Supervisor more than the licensed number of connections.";
					string focus1 = "gEi('Edt_ID').focus();";
					Literal_Msg.Text = string.Format("<script type=\"text/javascript\">{0}</script>", focus1);
					return;
				}
				m_UserPool.AddUser( userKey, userInfo );
			}

			////////////////////
			// User Key는 Session으로 보냄.
			Session["LoginedUserKey"] = userKey;	
			FormsAuthentication.SetAuthCookie( loginID, false );	// false: session cookie, true : permanent cookie			
			GroupCach.SetGroupCache(sNode, connection);	//소프트 스위치의 세션당 하나로 운영되면 Exe 파일이 떠 있는 동안만 유지하면 됨.

			////////////////////
			// 마지막 입력한 ID를 Cookie에 저장함.
			// Cookie에 마지막 로긴 ID를 기본 30일 유지하도록 설정
			Response.Cookies[ "LoginID" ].Value = loginID;
			Response.Cookies[ "LoginID" ].Expires = currTime.AddDays( 30 );

			Response.Redirect("Conductor/Main.aspx", false);
		}

		private System.Globalization.CultureInfo GetCurrentCulture()
		{
			string strCurrentCulture = (Request.UserLanguages != null && Request.UserLanguages.Length > 0) ? Request.UserLanguages[0] : "en";
			strCurrentCulture = strCurrentCulture.Split(';')[0];

			if (strCurrentCulture.Substring(0, 2).Equals("en"))
			{
				// 'en'만 유효한 언어셋
				strCurrentCulture="en";
			}

			try
			{
				return new System.Globalization.CultureInfo(strCurrentCulture);
			}
			catch (ArgumentException)
			{
				return System.Globalization.CultureInfo.InvariantCulture;
			}
		}

		private int GetUserLimite( string Conn, string Module )
		{
			int resultLimit = 0;
			string colmnName = Module.ToLower().Equals( "co" ) ? "SCNT" : "RCNT";
			string Query = "SELECT ISNULL(SUPERVISOR_COUNT, 0) SCNT, ISNULL(REPORTING_COUNT, 0) RCNT FROM SMC_LICENSE_INFO ";

			using ( SqlDataReader rdr = WfmDbHelper.WfmExecuteReader(Conn, Query) )
			{
				if ( rdr.Read() )
				{
					resultLimit = Int32.Parse( rdr[ colmnName ].ToString() );
				}
			}

			return resultLimit;
		}

		private bool RecvFromSvrDbStr()
		{
			string recvData = "";
			string sIP	= m_SysInfo.IServerIP;
			string port = System.Configuration.ConfigurationSettings.AppSettings[ "DIRECT_SVR_PORT" ];
			int iPort = CommLib.StrToInt( port, 2555 );

			S_PACKET sPkt = new S_PACKET("DBS", "1", "00000", "S", "00000", "");

			sPkt.Data = "";
			recvData = SockLib.SendAndGet( sPkt.PacketStream, sIP, iPort );

			if ( recvData != null && recvData.Length > 113 )
			{
				string instName	= recvData.Substring( 74, 20 ).Trim();
				string dbName	= recvData.Substring( 94, 20 ).Trim();
				dbName = dbName.Length == 0 ? "" : "\\" + dbName;

				instName = instName.ToLower() == "local" ? "(local)" : instName;

				string conFmt = @"server={0}{1}; database=ACDDB; User ID={2}; Password={3};";
				m_SysInfo.DBConnection = string.Format(conFmt, instName, dbName, System.Configuration.ConfigurationSettings.AppSettings[ "DBUserID" ], System.Configuration.ConfigurationSettings.AppSettings[ "DBPassword" ] );

				return true;
			}

			return false;
		}

	}
}
