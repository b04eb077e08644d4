/*
 * Logs a Windows account on through the native LogonUser call and makes the current thread run
 * under the returned token until undoImpersonation is called. undoImpersonation does nothing
 * unless LogonUser succeeded first, and IsImpersonated reports whether it did.
 */
using System;
using System.Security.Principal;

namespace WFM70.Lib
{
	using System;
	using System.Security.Principal;
	using System.Security.Permissions;
	using System.Runtime.InteropServices;

	/// <summary>
	///    impersonates a user.
	/// </summary>
	public class Impersonator
	{
        private enum LogonType: int 
        {   
            LOGON32_LOGON_INTERACTIVE = 2,
            LOGON32_LOGON_NETWORK = 3,
            LOGON32_LOGON_BATCH = 4,
            LOGON32_LOGON_SERVICE = 5,
            LOGON32_LOGON_UNLOCK = 7,
            LOGON32_LOGON_NETWORK_CLEARTEXT = 8,
            LOGON32_LOGON_NEW_CREDENTIALS = 9
        }
        private enum LogonProvider: int 
        {   
            LOGON32_PROVIDER_DEFAULT=0,
            LOGON32_PROVIDER_WINNT35=1,
            LOGON32_PROVIDER_WINNT40=2,
            LOGON32_PROVIDER_WINNT50=3
        }

		const int ERROR_INSUFFICIENT_BUFFER= 122;

		/// <summary>
		/// SetLastError=true keeps the native error code, so Marshal.GetLastWin32Error can read it
		/// after a failed call.
		/// </summary>
		[DllImport("advapi32.dll", EntryPoint="LogonUser", SetLastError=true)]
		static extern bool _LogonUser(string lpszUsername, string lpszDomain, string lpszPassword, int dwLogonType, int dwLogonProvider, out int phToken);

		bool bImpersonated = false;
		private WindowsImpersonationContext wictx = null;

		/// <summary>
		/// constructor
		/// </summary>
		public Impersonator()
		{
		}

		/// <summary>
		/// logon the user
		/// </summary>
		public void LogonUser(string userName, string password, 
			string domainName)
		{

			bool b=false;
			int hToken=0;


			// The native call takes user, domain, password, so the arguments are reordered from
			// this method's user, password, domain order. The logon is interactive and uses the
			// default provider.
			b = _LogonUser(userName, domainName, password, (int)LogonType.LOGON32_LOGON_INTERACTIVE, (int)LogonProvider.LOGON32_PROVIDER_DEFAULT, out hToken);


			if(b)
			{
				wictx = WindowsIdentity.Impersonate(new IntPtr(hToken));
				bImpersonated = true;
			}
			else
			{
				int ret = Marshal.GetLastWin32Error();
				// On failure this throws Win32Exception with the native error code, and the object
				// stays unimpersonated.
				throw new System.ComponentModel.Win32Exception(ret);
			}
		}

		/// <summary>
		/// undo the impersonation
		/// </summary>
		public void undoImpersonation()
		{
			if(bImpersonated)
			{
				wictx.Undo();
			}
		}
		/// <summary>
		/// check if the imperonated or not
		/// </summary>
		public bool IsImpersonated()
		{
			return bImpersonated;
		}
	}
}
