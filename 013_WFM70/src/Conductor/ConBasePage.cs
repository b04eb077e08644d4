/*
 * Serves as the base for the conductor pages. During OnInit it rejects a renewed session, reads
 * the browser language, creates the shared StringManager and validates the login against the
 * application-wide LoginUserPool. On success it copies center, connection string, user ID, name,
 * level, log flag and server IP from the pool's user record into fields that derived pages read
 * through protected properties. Derived pages call base.OnInit from their own OnInit, so
 * ConnectString, AdminID and StrManager are ready by their Page_Load. Before rendering it
 * registers the message and common scripts.
 */
namespace WFM70.Conductor {
	using System;
	using System.Web ;
	using System.Web.UI ;
	using System.Web.UI.WebControls  ;
	using System.Web.UI.HtmlControls  ;

    using System.Data.SqlClient ;
	using WFM70.Lib ;

	/// <summary>
	/// BasePage에 대한 요약 설명입니다.
	/// </summary>
	public class ConBasePage : System.Web.UI.Page {
        private const string CommJavaScript					= "__commscript";

		protected StringManager StrManager ;

		/// <summary>
		/// These defaults stay in effect until checkPageIsAvail copies the user's values, e.g.
		/// level "9" and an empty connection string.
		/// </summary>
		private string _curCenter   = string.Empty ;
		private string _admID       = string.Empty ;
		private string _admName     = string.Empty ;
		private string _conStr      = string.Empty ;
		private string _admLevel    = "9" ;
		private string _language    = "en" ;
		private string _uselog      = "0" ;
		private string _serverip    = string.Empty ;
		
		private string _dateType    = "en" ;

		public ConBasePage() {
		}

		//Session정보을 체크하는 부분
		private void checkPageIsAvail() {
			string sSessionKey = (string)Session["LoginedUserKey"];
            
			if (sSessionKey == null) {
				// Session-out handling branches on content type: a request with an empty content
				// type, such as a plain GET, is redirected; any other request gets a script line
				// and the response ends.
				if (Request.ContentType == "") {
					Response.Redirect("~/Lib/SessionOut.htm?rs=dsc", true) ;
				} else {
					Response.Write("location.href = '../Lib/SessionOut.htm?rs=dsc'") ;
					Response.End() ;
				}
			}

			LoginUserPool loginUserPool = Application["LoginUsers_Info"] as LoginUserPool;
            UserInfoData userInfo = loginUserPool.GetUser(sSessionKey);

            if (userInfo == null) {
                if (Request.ContentType == "") {
                    Response.Redirect("~/Lib/SessionOut.htm?rs=dsc", true) ;
                } else {
                    Response.Write("location.href = '../Lib/SessionOut.htm?rs=dsc'") ;
                    Response.End() ;
                }
            }

			// State 2 or -1 sends the user out with reason dsc, and state 1 with reason kf,
			// passing ReservData in wh. Any other value accepts the login.
			int iState = loginUserPool.IsValidRequest(sSessionKey, userInfo.LoginTime) ;
			
            // The user is removed from the pool before redirecting, so the same key fails the next
            // check.
            if (iState == 2 || iState == -1) {
                loginUserPool.RemoveUser(sSessionKey);
                if (Request.ContentType == "") {
					Response.Redirect("~/Lib/SessionOut.htm?rs=dsc", true) ;
				} else {
					Response.Write("location.href = '../Lib/SessionOut.htm?rs=dsc'") ;
					Response.End() ;
				}
				return ;
			}

			if (iState == 1) {
				loginUserPool.RemoveUser(sSessionKey);
				if (Request.ContentType == "") {
					Response.Redirect("~/Lib/SessionOut.htm?rs=kf&wh=" + userInfo.ReservData, true) ;
				} else {
					Response.Write("location.href = '../Lib/SessionOut.htm?rs=kf&wh=" + userInfo.ReservData + "'") ;
					Response.End() ;
				}
				return ;
			}

			//관리 정보 할당
			_curCenter = userInfo.LoginCenter;
            _conStr = userInfo.ConnString;
			_admID = userInfo.UserID;
            _admName = userInfo.UserName;
            _admLevel = userInfo.UserLevel;
			_uselog = userInfo.UseLog ;
			_serverip = userInfo.ServerIP ;
		}

        protected override void OnInit(EventArgs e) {
            base.OnInit(e);

            if (this.Context.Session != null) {
                // A new session whose request still carries an ASP.NET session cookie means the
                // earlier session ended. Forms authentication is cleared and the user is sent to
                // the session-out page without a reason code.
                if (Session.IsNewSession) {
                    string sCookie = Request.Headers["Cookie"];
                    if (sCookie != null && sCookie.IndexOf("ASP.NET_SessionId") >= 0) {
                        if (Request.IsAuthenticated) {
                            System.Web.Security.FormsAuthentication.SignOut();
                        }

                        if (Request.ContentType == "") {
			                Response.Redirect("../Lib/SessionOut.htm", true) ;
                        } else {
                            Response.Write("location.href = '../Lib/SessionOut.htm'") ;
			                Response.End() ;
                        }
                    }
                }
            }

            // Hooked here so every derived page gets the common scripts without wiring its own
            // handler.
            this.PreRender += new EventHandler(ConBasePage_PreRender);

			// The language is read before the login check, so DateType is set even on a request
			// that is then sent to the session-out page.
			SetCurrentLangType();
			StrManager = new StringManager();
			checkPageIsAvail();
        }

		private void SetCurrentLangType() {
			string[] userLanguages = Request.UserLanguages;
			if (userLanguages == null || userLanguages.Length == 0) return;

			// Only the first preferred language is used, with anything after a semicolon dropped:
			// "th-TH;q=1" becomes "th-TH". With no header, both date type and language stay "en".
			string sUserLang = userLanguages[0];

			//th-TH, 1;ko, 0.5;en-US, 0.1;en, 0.9
			//UserLanguages 이러한 형식으로 값을 return 하는 것을 root에서 나눠준다
			sUserLang = sUserLang.Split(';')[0];

			//datepart같은 값을 구할때 사용
			_dateType = sUserLang;
			//리소스룰 가져와서 정보를 얻을때 사용
            _language = sUserLang;
		}

        protected void ConBasePage_PreRender(object sender, EventArgs e) {
            RegisterClientScript();            
        }

		//자바스크립에서 사용하는 메시지 페이지를 로딩한다.
		private void RegisterClientScript() {
			string sClientScriptString = "<script type=\"text/javascript\" src=\"../Lib/JS_Message.aspx?lt={0}\"></script>\n" +
				"<script type=\"text/javascript\" src=\"../JS/Common.js\"></script>";

			// The date type comes from a browser header and goes into a query string, so it is
			// URL-encoded.
			sClientScriptString = string.Format(sClientScriptString, HttpUtility.UrlEncode(_dateType));

			// The fixed key lets the two script tags be emitted once per page.
			if (!IsClientScriptBlockRegistered(CommJavaScript)) {
				Page.RegisterStartupScript(CommJavaScript, sClientScriptString);
			}
		}

		protected string UseLog {
			set { 
				_uselog = value;
			}
			get { 
				return _uselog;
			}
		}

		protected string ServerIP {
			get { 
				return _serverip;
			}
		}

		protected string CurLang {
			set { 
				_language = value;
			}
			get { 
				return _language;
			}
		}

		protected string CurCenter {
			get { 
				return _curCenter;
			}
		}

		protected string AdminID {
			get { 
				return _admID;
			}
		}

		protected string AdminName {
			get { 
				return _admName;
			}
		}

        protected string AdminLevel {
            get { 
                return _admLevel;
            }
        }

		protected string ConnectString {
			get { 
				return _conStr;
			}
		}

		protected string DateType {
			set { 
				_dateType = value;
			}
			get { 
				return _dateType;
			}
		}
	}
}
