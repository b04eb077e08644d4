/*
 * Declares the managed interop surface for an ActiveX control. SCP_WBDClass and _DSCP_WBD have
 * extern members that the runtime forwards to the COM object through IDispatch using their
 * DispIds, and the DispIds match between the two declarations. Outgoing notifications arrive as
 * calls on _DSCP_WBDEvents. _DSCP_WBDEvents_SinkHelper implements that interface and hands each
 * call to the matching delegate field, ignoring any that is null. The four delegate types mirror
 * the event method signatures one to one.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace SCP_WBDLib {
	/// <summary>
	/// FHidden hides the sink from type library browsers, and ClassInterfaceType.None stops a class
	/// interface being generated, so COM sees the object only through _DSCP_WBDEvents.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _DSCP_WBDEvents_SinkHelper : _DSCP_WBDEvents {
		// Fields
		public _DSCP_WBDEvents_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate;
		public _DSCP_WBDEvents_DataReceiveEventHandler m_DataReceiveDelegate;
		public _DSCP_WBDEvents_DisConnectServerEventHandler m_DisConnectServerDelegate;
		public _DSCP_WBDEvents_ServerMessageEventHandler m_ServerMessageDelegate;
		/// <summary>
		/// Integer cookie; the constructor sets it to 0 and no member of this class reads it.
		/// </summary>
		public int m_dwCookie;
		// Methods
		public void ReadyStateChange() {
			// The null check lets the control raise ReadyStateChange with no handler attached
			// without causing an exception.
			if (m_ReadyStateChangeDelegate != null) {
				m_ReadyStateChangeDelegate();
			}
		}

		public void DataReceive() {
			if (m_DataReceiveDelegate != null) {
				m_DataReceiveDelegate();
			}
		}

		/// <summary>
		/// The error code and BSTR text are passed to the handler unchanged.
		/// </summary>
		public void DisConnectServer(int lErrorCode, string strECode) {
			if (m_DisConnectServerDelegate != null) {
				m_DisConnectServerDelegate(lErrorCode, strECode);
			}
		}

		public void ServerMessage() {
			if (m_ServerMessageDelegate != null) {
				m_ServerMessageDelegate();
			}
		}

		/// <summary>
		/// Being internal, only code in this assembly can create a sink; all fields start at 0 or
		/// null.
		/// </summary>
		internal _DSCP_WBDEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_ReadyStateChangeDelegate = null;
			this.m_DataReceiveDelegate = null;
			this.m_DisConnectServerDelegate = null;
			this.m_ServerMessageDelegate = null;
		}
	}
}
namespace SCP_WBDLib {
	/// <summary>
	/// ComImport coclass: FCanCreate marks it creatable and FControl marks it as an ActiveX
	/// control. ComSourceInterfaces names _DSCP_WBDEvents as the event source, and the list of
	/// names ends with a double NUL.
	/// </summary>
	[ComImport]
	[Guid("C23CE03B-E8F1-4A46-91A9-524DE9C0FCDC")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
	[ComSourceInterfaces("SCP_WBDLib._DSCP_WBDEvents\0\0")]
	public class SCP_WBDClass : _DSCP_WBD, SCP_WBD, _DSCP_WBDEvents_Event {
		/// <summary>
		/// DispId 1 serves both the getter and the setter; both are runtime calls into the control.
		/// </summary>
		[DispId(1)]
		public virtual extern int DataCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }

		/// <summary>
		/// The runtime supplies add and remove for these extern events, since no body is written
		/// here.
		/// </summary>
		public virtual extern event _DSCP_WBDEvents_ReadyStateChangeEventHandler ReadyStateChange;
		public virtual extern event _DSCP_WBDEvents_DataReceiveEventHandler DataReceive;
		public virtual extern event _DSCP_WBDEvents_DisConnectServerEventHandler DisConnectServer;
		/// <summary>
		/// Called ServerMessageEvent because the class already has a ServerMessage method returning
		/// a string, and C# cannot give both the same name.
		/// </summary>
		public virtual extern event _DSCP_WBDEvents_ServerMessageEventHandler ServerMessageEvent;

		/// <summary>
		/// DispId 3 is the member id passed to IDispatch::Invoke; changing it here without changing
		/// _DSCP_WBD would send calls to a different member.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		public virtual extern void SetSVRIP([In][MarshalAs(UnmanagedType.BStr)] string lpszSVRIP);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		public virtual extern void SetnPort(int lSVRPort);

		/// <summary>
		/// Returns a plain int; no meaning for its values is defined in this code.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(5)]
		public virtual extern int Connect();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(6)]
		public virtual extern int Disconnect();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(7)]
		public virtual extern void SetAgtID([In][MarshalAs(UnmanagedType.BStr)] string lpszAgtID);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(8)]
		public virtual extern void SetAgtTel([In][MarshalAs(UnmanagedType.BStr)] string lpszAgtTel);

		/// <summary>
		/// Takes a data index and returns an int.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(9)]
		public virtual extern int GetMsgDef(int lDataIndex);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string ServerMessage();

		/// <summary>
		/// Takes an index and a value and returns nothing, so the caller gets no result from the
		/// control.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(11)]
		public virtual extern void SaveDataProcess(int lDataIndex, int lValue);

		/// <summary>
		/// The short group and int index select the value, and the result comes back as a BSTR
		/// marshalled to a .NET string.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(12)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string strReturnValue(short nGroup, int lDataIndex);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(13)]
		public virtual extern void MGroupCHG([In][MarshalAs(UnmanagedType.BStr)] string strGroupIndex);

		/// <summary>
		/// DispId -552 is the standard ActiveX DISPID_ABOUTBOX, used to show the control's About
		/// dialog.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(-552)]
		public virtual extern void AboutBox();
	}
}
namespace SCP_WBDLib {
	/// <summary>
	/// Because it is InterfaceIsIDispatch, calls bind late by DispId rather than by vtable slot, so
	/// member order does not matter but the ids do.
	/// </summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden)]
	[Guid("FA519CAE-743A-485F-8565-2580575DC6E3")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DSCP_WBD {
		/// <summary>
		/// How many statistics the wallboard sends; SaveDataProcess then fills positions 0 to
		/// DataCount - 1.
		/// </summary>
		[DispId(1)]
		int DataCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		void SetSVRIP([In][MarshalAs(UnmanagedType.BStr)] string lpszSVRIP);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		void SetnPort(int lSVRPort);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(5)]
		int Connect();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(6)]
		int Disconnect();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(7)]
		void SetAgtID([In][MarshalAs(UnmanagedType.BStr)] string lpszAgtID);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(8)]
		void SetAgtTel([In][MarshalAs(UnmanagedType.BStr)] string lpszAgtTel);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(9)]
		int GetMsgDef(int lDataIndex);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string ServerMessage();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(11)]
		void SaveDataProcess(int lDataIndex, int lValue);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(12)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string strReturnValue(short nGroup, int lDataIndex);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(13)]
		void MGroupCHG([In][MarshalAs(UnmanagedType.BStr)] string strGroupIndex);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(-552)]
		void AboutBox();
	}
}
namespace SCP_WBDLib {
	/// <summary>
	/// Event interface that the control calls outward; the sink helper is its only implementation
	/// here.
	/// </summary>
	[ComImport]
	[Guid("9D6A57AB-A1E6-40E6-BF9B-0B8793C69EB7")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DSCP_WBDEvents {
		/// <summary>
		/// -609 is the standard DISPID_READYSTATECHANGE stock event id.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(-609)]
		void ReadyStateChange();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1)]
		void DataReceive();

		/// <summary>
		/// The error text is marshalled from a BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(2)]
		void DisConnectServer(int lErrorCode, [In][MarshalAs(UnmanagedType.BStr)] string strECode);

		/// <summary>
		/// Takes no arguments, unlike the class method of the same name, which returns a string.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		void ServerMessage();
	}
}
namespace SCP_WBDLib {
	/// <summary>
	/// ComVisible(false) keeps these delegates out of COM; they exist only for managed handlers.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DSCP_WBDEvents_DataReceiveEventHandler();
}
namespace SCP_WBDLib {
	/// <summary>
	/// The parameter list and BSTR marshalling match _DSCP_WBDEvents.DisConnectServer, so the sink
	/// can pass both arguments straight through.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DSCP_WBDEvents_DisConnectServerEventHandler(int lErrorCode, [In][MarshalAs(UnmanagedType.BStr)] string strECode);
}
namespace SCP_WBDLib {
	/// <summary>
	/// Parameterless, matching ReadyStateChange on the event interface.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DSCP_WBDEvents_ReadyStateChangeEventHandler();
}
namespace SCP_WBDLib {
	/// <summary>
	/// Parameterless, matching the ServerMessage event method, not the string-returning control
	/// method.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DSCP_WBDEvents_ServerMessageEventHandler();
}
