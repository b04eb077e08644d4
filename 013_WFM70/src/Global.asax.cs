using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using WFM70.Lib;

namespace WFM70
{
	/// <summary>
	/// Summary description for Global.
	/// </summary>
	public class Global : System.Web.HttpApplication
	{
		private System.ComponentModel.IContainer components = null;

		public static ServerClass    _serverClass = null;
		// Event Queue에 대한 Client
		// Asynchronous Server Event를 Event Queue로 받아내고
		// 해당 Monitor Agent Client별로 구분해서 Proc Client로 Broadcast한다. 
		public static ClientSoClass  _clientQueue = null;
		// Event Queue가 CenterVu Server에 대한 Client로 동작함.
		public static ClientSoClass  _clientProc  = null;
		// Monitoring Client.... Sync/Async
		public static ClientSoClass  _moniClient	= null; 

		public Global()
		{
			InitializeComponent();
		}	
		
		protected void Application_Start(Object sender, EventArgs e)
		{
			try
			{
				SystemInfo sys = new SystemInfo();
				if(Application["System_Info"]!=null)
					Application["System_Info"] = sys;
				else
					Application.Add("System_Info", sys);
			}
			catch(Exception ex)
			{
			throw ex;
			}
		}
 
		protected void Session_Start(Object sender, EventArgs e)
		{
		} 

		protected void Application_PreRequestHandlerExecute(Object sender, EventArgs e)
		{
		}

		protected void Application_BeginRequest(Object sender, EventArgs e)
		{
		}

		protected void Application_EndRequest(Object sender, EventArgs e)
		{

		}
        
		protected void Application_AuthenticateRequest(Object sender, EventArgs e)
		{

		}

		protected void Application_Error(Object sender, EventArgs e)
		{
		}

		protected void Session_End(Object sender, EventArgs e)
		{
			
			if ( Session["LoginedUserKey"] != null )
			{
				string LoginedUserKey = (string)Session["LoginedUserKey"];
				LoginUserPool GlobalLoginPool = Application["LoginUsers_Info"] as LoginUserPool;
				// Application 내에 있는 LoginUsers_Info 정보에서 로그인 유저 추출
				// 실제  LoginUserPool 정보에서 해당 유저 삭제

				UserInfoData LoginedUser = GlobalLoginPool.GetUser( LoginedUserKey );

				if ( LoginedUser != null )
				{
					GlobalLoginPool.RemoveUser( LoginedUser.UserKey );
				}
				
			}

			Session.Clear();
		}


		protected void Application_End(Object sender, EventArgs e)
		{
			Application.RemoveAll();
		}

		#region Web Form Designer generated code
		/// <summary>
		/// 디자이너 지원에 필요한 메서드입니다.
		/// 이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent()
		{    
			this.components = new System.ComponentModel.Container();
		}
		#endregion
	}
}
