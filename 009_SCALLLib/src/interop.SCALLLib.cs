/*
 * Binds managed code to a COM class with a fixed GUID, so that .NET callers can drive a native
 * component and receive its events. No member has a managed body. Each one is extern with a
 * runtime-supplied implementation, and a call is marshaled to the COM object, identified by its
 * dispatch ID, which does all the work and produces the result. PreserveSig on every member means
 * integer results come back exactly as the COM object returns them, and BSTR results are turned
 * into managed strings by the interop marshaler. ClassInterfaceType.None exposes the class only
 * through the interfaces it lists, FCanCreate and FControl mark it as creatable and as a control,
 * and ComSourceInterfaces names the source interface its events come from. No state is kept on the
 * managed side, so any ordering the COM object expects between calls is not checked here.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace SCALLLib
{
	[global::System.Runtime.InteropServices.ComImport, global::System.Runtime.InteropServices.Guid("618CB2BC-2366-4FCE-91AB-BE38B451CABA"), global::System.Runtime.InteropServices.ComSourceInterfaces("SCALLLib._DSCallEvents\0\0"), global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None), global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate | global::System.Runtime.InteropServices.TypeLibTypeFlags.FControl)]
	public partial class SCallClass : global::SCALLLib._DSCall, global::SCALLLib.SCall, global::SCALLLib._DSCallEvents_Event
	{
		/// <summary>
		/// Forwards to dispatch member 67 and returns its int unchanged. Because of PreserveSig, a
		/// failing call hands back its code as the return value instead of raising a COMException,
		/// so callers must inspect the result. Every int-returning member below follows this same
		/// rule.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(67), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiLogin();
		/// <summary>
		/// The BSTR returned by member 68 is copied into a managed string and the native BSTR is
		/// released by the marshaler, so the caller holds only the managed copy. A null BSTR
		/// arrives as a null string, so check before use.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(68)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetMyInfo();
		/// <summary>
		/// Takes no arguments and returns member 69's int directly. Nothing here tracks whether an
		/// earlier call succeeded, so repeated calls all reach the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(69), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiLogout();
		/// <summary>
		/// This declaration keeps no copy of earlier results, so the value member 70 returns can
		/// only come from state held inside the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(70), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int LastReturnValue();
		/// <summary>
		/// nOption crosses by value in one direction only. The managed signature accepts any Int32,
		/// so any range check happens inside the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(71), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiBreak([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// nbOption is marshaled as a plain 32-bit integer, not a Boolean, so whatever number the
		/// caller supplies reaches member 72 unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(72), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiDND([global::System.Runtime.InteropServices.In] int nbOption);
		/// <summary>
		/// Passes nOption to member 73 and returns that member's status int with no translation
		/// into exceptions.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(73), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiSetDevice([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Like the member above, nbOption is an ordinary Int32 here; no Boolean conversion takes
		/// place before member 74 sees it.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(74), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiAutoAnswer([global::System.Runtime.InteropServices.In] int nbOption);
		/// <summary>
		/// Member 75 receives no arguments from this call, so any data it acts on must come from
		/// the COM object's own state.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(75), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiMakeCall();
		/// <summary>
		/// Parameterless call to member 76; its int result is the only information that comes back.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(76), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiAnswer();
		/// <summary>
		/// Forwards to member 77 and returns its int; a failure shows up only in that value, never
		/// as a thrown exception.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(77), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiDisconnect();
		/// <summary>
		/// Invokes member 78 with no arguments and returns its int as is.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(78), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiHold();
		/// <summary>
		/// Member 79 is reached by dispatch ID, so this ID must stay in step with the COM object's
		/// own numbering or the call will bind to the wrong member.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(79), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiRetrieve();
		/// <summary>
		/// This Ex variant has its own dispatch ID, 80, distinct from the member at 82, so the two
		/// bind to separate entries in the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(80), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiConsultEx();
		/// <summary>
		/// Dispatch ID 81 is separate from ID 82 below, so this call and the plain variant reach
		/// different code in the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(81), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiTransferEx();
		/// <summary>
		/// Calls member 82 with no arguments and returns its int untouched.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(82), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiTransfer();
		/// <summary>
		/// Returns member 83's int directly; no parameters are marshaled.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(83), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiReconnect();
		/// <summary>
		/// Forwards to member 84; the int result is passed through without interpretation.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(84), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiAlternate();
		/// <summary>
		/// Member 85 takes no input from this call and returns an int status.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(85), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiConference();
		/// <summary>
		/// Calls member 86 and hands back its int; nothing on the managed side validates the call
		/// beforehand.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(86), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiPickUp();
		/// <summary>
		/// Takes no arguments, so whatever member 87 sends comes from state already held by the COM
		/// object, not from this call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(87), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiDTMF();
		/// <summary>
		/// Returns member 88's int result with no managed processing.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(88), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiForward();
		/// <summary>
		/// Forwards to member 89 and returns its int; failures are visible only through that value.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(89), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiEndReady();
		/// <summary>
		/// Calls member 90 with no parameters and returns its int unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(90), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiVoicePop();
		/// <summary>
		/// Member 91 receives no arguments, and its int result is the sole output.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(91), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiJoin();
		/// <summary>
		/// Invokes member 92 by dispatch ID and returns the int as is.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(92), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiIntrude();
		/// <summary>
		/// Calls member 93 and passes back its int without raising on failure codes.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(93), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiListen();
		/// <summary>
		/// Member 94 yields a BSTR that the marshaler converts to a managed string and then frees.
		/// This member is separate from the Ex form at ID 163.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(94)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiAgentState();
		/// <summary>
		/// Returns member 95's text as a managed string. The text is produced entirely by the COM
		/// object, and a null BSTR becomes null.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(95)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiErrorMessage();
		/// <summary>
		/// The BSTR from member 96 is copied into a new managed string, and the native buffer is
		/// released after the copy.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(96)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiWhoIsCaller();
		/// <summary>
		/// Member 97 takes no arguments from this call; its int result is returned untouched.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(97), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiSendMessage();
		/// <summary>
		/// Returns member 98's int; no data buffer is marshaled back, so only that integer comes
		/// out of this call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(98), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiReceiveMessage();
		/// <summary>
		/// nOption goes to member 99 by value; any meaning of particular values is defined inside
		/// the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(99), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiSetMyMode([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Calls member 100 and returns its int. The variant with an option argument is the
		/// separate member at ID 174.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(100), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetGroups();
		/// <summary>
		/// Forwards to member 101 and returns its int. The optioned variant is bound separately at
		/// ID 175.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(101), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetParts();
		/// <summary>
		/// Calls member 102 with no arguments; the int result is passed back directly.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(102), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetRemotes();
		/// <summary>
		/// Passes nOption to member 103 by value. No array or buffer is marshaled by this
		/// declaration; only the int result comes back.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(103), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetAgentsList([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Calls member 104 and returns its int status unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(104), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiBookingReg();
		/// <summary>
		/// Forwards to member 105; as with every PreserveSig member here, a failure code is
		/// returned rather than thrown.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(105), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiBookingDel();
		/// <summary>
		/// Calls member 106 and returns only an int, so no list contents travel through this
		/// declaration.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(106), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiBookingList();
		/// <summary>
		/// Returns member 107's int. Whether that value is a count or a status code is decided by
		/// the COM object, since both are mapped the same way here.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(107), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCallbackCount();
		/// <summary>
		/// Calls member 108 with no arguments and passes its int back.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(108), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCallbackDone();
		/// <summary>
		/// Forwards to member 109 and returns its int as is.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(109), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCallbackCancel();
		/// <summary>
		/// nCount is sent by value to member 110, and only an int returns. This Ex form and the
		/// member at 111 have distinct dispatch IDs.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(110), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCallbackListEx([global::System.Runtime.InteropServices.In] int nCount);
		/// <summary>
		/// Passes nCount to member 111; no buffer is sized or allocated on the managed side from
		/// this number.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(111), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCallbackList([global::System.Runtime.InteropServices.In] int nCount);
		/// <summary>
		/// Calls member 112 and returns its int unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(112), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiAbandonedCancel();
		/// <summary>
		/// Forwards to member 113 with no arguments, returning its int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(113), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiAbandonedDone();
		/// <summary>
		/// Member 114's int is returned directly; its meaning, count or status, comes from the COM
		/// object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(114), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiAbandonedCount();
		/// <summary>
		/// Sends nCount by value to member 115. The managed side allocates nothing from this number
		/// and receives only an int back.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(115), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiAbandonedList([global::System.Runtime.InteropServices.In] int nCount);
		/// <summary>
		/// Calls member 116 and returns its int without translation.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(116), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetQueued();
		/// <summary>
		/// Member 117 takes no arguments here, and only its int result crosses back to managed
		/// code.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(117), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetOutBoundScrData();
		/// <summary>
		/// Calls member 118 with no parameters; any setting it applies must come from state the COM
		/// object already holds.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(118), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiSetOutBoundType();
		/// <summary>
		/// nCount goes to member 119 by value; the return is a single int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(119), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiPreviewList([global::System.Runtime.InteropServices.In] int nCount);
		/// <summary>
		/// Forwards to member 120 and returns its int status.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(120), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiPreviewListCancel();
		/// <summary>
		/// Calls member 121 and passes its int back unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(121), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiPreviewListDone();
		/// <summary>
		/// Returns member 122's int exactly as the COM object produces it.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(122), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiPreviewListCount();
		/// <summary>
		/// Member 123 receives no arguments, and only an int returns, so no caller data is
		/// marshaled by this call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(123), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetReservedCallerInfo();
		/// <summary>
		/// Passes nCount by value to member 124, which here coincides with its position in this
		/// declaration list; the result is an int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(124), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiReservedList([global::System.Runtime.InteropServices.In] int nCount);
		/// <summary>
		/// Calls member 125 and returns its int; failures are not raised as exceptions.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(125), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiReservedListReg();
		/// <summary>
		/// Forwards to member 126 with no arguments and returns its int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(126), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiReservedListUpdate();
		/// <summary>
		/// Calls member 127 and hands back its int as is.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(127), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiReservedListDone();
		/// <summary>
		/// Returns member 128's int; this declaration does no polling or waiting of its own.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(128), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetProgressStatus();
		/// <summary>
		/// nCount is sent by value to member 129; an int is the only result.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(129), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiEmailbackList([global::System.Runtime.InteropServices.In] int nCount);
		/// <summary>
		/// Calls member 130 and returns its int unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(130), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiEmailbackListCount();
		/// <summary>
		/// Forwards to member 131 and returns its int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(131), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiEmailbackListDone();
		/// <summary>
		/// Calls member 132; its int result is passed through directly.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(132), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiEmailbackListCancel();
		/// <summary>
		/// Returns an int from member 133. Unlike the BSTR-returning members, no text crosses back
		/// through this call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(133), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetCallerID();
		/// <summary>
		/// Member 134 also returns an int, not a string, so any text it produces must be read
		/// through another member.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(134), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetCallerIP();
		/// <summary>
		/// Member 135 returns a BSTR that is copied into a managed string and released; the caller
		/// gets null if the COM object returns a null BSTR.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(135)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string ArrivedMessage();
		/// <summary>
		/// The text from member 136 is marshaled the same way, copied and then the native BSTR
		/// freed, and is independent of the member above.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(136)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string ArrivedMessageDesc();
		/// <summary>
		/// Calls member 137 with no arguments and returns its int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(137), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiRecallAllList();
		/// <summary>
		/// Forwards to member 138 and returns its int unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(138), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiRecallNotYetList();
		/// <summary>
		/// Calls member 139; any data it stores must already be held by the COM object, since
		/// nothing is passed in.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(139), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiRecallListReg();
		/// <summary>
		/// Returns member 140's int without translation.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(140), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiRecallListDone();
		/// <summary>
		/// Calls member 141 with no arguments and returns its int status.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(141), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiRecallListDel();
		/// <summary>
		/// Forwards to member 142; the int result is the only output.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(142), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiReplyEmail();
		/// <summary>
		/// Member 143 returns a BSTR, which the marshaler converts to a managed string. The string
		/// can hold embedded nulls, because a BSTR is length-prefixed.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(143)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiEmailContext();
		/// <summary>
		/// Returns member 144's BSTR as a managed string. A null BSTR maps to null, and an empty
		/// BSTR maps to an empty string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(144)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetCallID();
		/// <summary>
		/// Calls member 145 and returns its int; nothing on the managed side is cleared by this
		/// call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(145), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiReset();
		/// <summary>
		/// Forwards to member 146 and returns its int; it has its own dispatch ID, separate from
		/// member 104.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(146), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiBookingExReg();
		/// <summary>
		/// Member 147's BSTR is copied into a managed string, and the native string is freed after
		/// the copy.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(147)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiServerVersion();
		/// <summary>
		/// Returns member 148's text as a managed string; the marshaler owns and releases the
		/// native buffer.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(148)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiClientDLLVersion();
		/// <summary>
		/// Declared void with PreserveSig, so this declaration surfaces no status code. The call
		/// returns when member 149 finishes.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(149), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual void CtiVersionDialog();
		/// <summary>
		/// Returns member 150's BSTR as a managed string. It is distinct from the int-returning
		/// member at 107.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(150)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetCallbackCounts();
		/// <summary>
		/// Calls member 151 and returns its int unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(151), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiRecallMoreList();
		/// <summary>
		/// sData is copied into a temporary BSTR for the call and freed afterward, and nListCount
		/// and nSelectNumber cross by value. The result is a new BSTR converted to a managed
		/// string. Nothing here checks nSelectNumber against nListCount, so that check belongs to
		/// the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(152)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string SCallMidString([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData, [global::System.Runtime.InteropServices.In] int nListCount, [global::System.Runtime.InteropServices.In] int nSelectNumber);
		/// <summary>
		/// Calls member 153 and returns only an int, so no text comes back through this member.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(153), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetCampaignTypes();
		/// <summary>
		/// Member 154's BSTR is converted to a managed string and the native copy released.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(154)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetEmailbackCounts();
		/// <summary>
		/// sSelectedType is marshaled as an In-only BSTR, and a null managed string is sent as a
		/// null BSTR. The result is an int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(155), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetCampaignList([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sSelectedType);
		/// <summary>
		/// sData is copied to a BSTR that lives only for the duration of the call, and any change
		/// the COM object makes to it is not seen by the caller.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(156), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCampaignLogin([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData);
		/// <summary>
		/// nbOption crosses as an Int32 to member 157; no Boolean conversion is applied.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(157), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCampaignLogout([global::System.Runtime.InteropServices.In] int nbOption);
		/// <summary>
		/// Calls member 158 with no arguments and returns its int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(158), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiDoNotCallList();
		/// <summary>
		/// Forwards to member 159 and returns its int status.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(159), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiDoNotCallReg();
		/// <summary>
		/// Calls member 160 and passes its int back unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(160), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiDoNotCallDel();
		/// <summary>
		/// Returns member 161's int; failures surface only in that value.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(161), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiDoNotCallUpdate();
		/// <summary>
		/// Member 162 receives no arguments and returns just an int, so no memory block is
		/// marshaled through this declaration.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(162), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetSharedMemory();
		/// <summary>
		/// Member 163 is the Ex form, with its own dispatch ID, separate from member 94; its BSTR
		/// result is copied to a managed string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(163)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiAgentStateEx();
		/// <summary>
		/// nIndex is sent by value, and the BSTR result becomes a managed string. Any bounds check
		/// on nIndex is done by the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(164)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiAgentCallState([global::System.Runtime.InteropServices.In] int nIndex);
		/// <summary>
		/// Calls member 165 and returns its int unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(165), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiDeflect();
		/// <summary>
		/// Forwards to member 166 and returns its int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(166), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiTransferInit();
		/// <summary>
		/// Calls member 167 with no arguments and returns its int status.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(167), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiConferenceInit();
		/// <summary>
		/// Member 168 is bound separately from the Init member at 166, and the declaration imposes
		/// no order between them.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(168), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiTransferComplete();
		/// <summary>
		/// Calls member 169 and returns its int as is.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(169), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiConferenceComplete();
		/// <summary>
		/// The BSTR from member 170 is copied into an immutable managed string, and the native copy
		/// is freed by the marshaler.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(170)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetPassword();
		/// <summary>
		/// Calls member 171 with no arguments, so any new value it applies must already be held by
		/// the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(171), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiSetPassword();
		/// <summary>
		/// nIndex goes to member 172 by value; its int result is returned directly.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(172), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiResetCallInfoList([global::System.Runtime.InteropServices.In] int nIndex);
		/// <summary>
		/// Calls member 173 and returns its int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(173), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetArea();
		/// <summary>
		/// The optioned form of member 100, with its own ID, 174; nOption is passed by value.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(174), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetGroupsEx([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// The optioned counterpart of member 101, bound at 175; nOption crosses one way only.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(175), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetPartsEx([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Sends nOption to member 176 and returns its int status.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(176), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCallInfoEx([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Takes no arguments, so member 177 can only act on values the COM object already holds.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(177), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiSetServerIP();
		/// <summary>
		/// Calls member 178 and returns its int unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(178), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiIncomingExtInfo();
		/// <summary>
		/// Member 179's BSTR is marshaled into a managed string and then released.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(179)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetCallListEndInfo();
		/// <summary>
		/// Passes nOption to member 180 by value; only an int comes back.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(180), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetRmtAgentsList([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Calls member 181 and returns its int without translation.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(181), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetCallButtonCheckStatus();
		/// <summary>
		/// sData is marshaled into a BSTR for member 182 and freed after the call returns; the
		/// result is an int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(182), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGroupInfoChange([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData);
		/// <summary>
		/// nOption is sent by value, and the returned BSTR is turned into a managed string; null
		/// maps to null.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(183)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetSystemWideParameter([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// sData becomes an In-only BSTR for member 184; the int result carries any failure code.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(184), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiEmergencyRecording([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData);
		/// <summary>
		/// Dispatch ID 186 follows 184 with no member at 185 in this list; binding is by number, so
		/// the gap has no effect. Being void with PreserveSig, this member returns no status to the
		/// caller.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(186), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual void ReloadConfig();
		/// <summary>
		/// Returns member 188's int directly; the managed wrapper object itself is not released by
		/// this call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(188), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int deinit();
		/// <summary>
		/// Member 189's BSTR is copied to a managed string and freed afterward.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(189)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetMyBlendInfo();
		/// <summary>
		/// Takes an int and returns a BSTR: nOption goes in by value and the text comes back as a
		/// managed string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(190)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiUpdateAgentInfo([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// sData goes in as a temporary BSTR, and a separate BSTR comes back as the result,
		/// converted to a new managed string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(194)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGroupResultCodeList([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData);
		/// <summary>
		/// Passes sData as an In-only BSTR to member 195 and returns its int status.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(195), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGroupResultCodeReg([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData);
		/// <summary>
		/// Member 197's BSTR result becomes a managed string; any parsing of its contents is left
		/// to the caller.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(197)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetServerTime();
		/// <summary>
		/// option is sent by value to member 198, and the int result is returned unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(198), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiSetDynamicPortInfo([global::System.Runtime.InteropServices.In] int option);
		/// <summary>
		/// szData is marshaled as a BSTR for the call, and the BSTR result is copied to a managed
		/// string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(199)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiCampaignCompletionCodeList([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string szData);
		/// <summary>
		/// Sends szData as a BSTR to member 200 and returns its int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(200), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCampaignCompletionCodeReg([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string szData);
		/// <summary>
		/// Calls member 201 with no arguments and returns its int status.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(201), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiPreviewDataRetry();
		/// <summary>
		/// nlevel is a 16-bit short, so callers holding an int must cast, and only values from
		/// -32768 to 32767 can be sent. Being void, the call reports no status.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(204), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual void CtiSetLoglevel([global::System.Runtime.InteropServices.In] short nlevel);
		/// <summary>
		/// Returns an int from member 205. It is a different dispatch member from the
		/// string-returning one at 206, so the two cannot be swapped.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(205), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiCallbackTime();
		/// <summary>
		/// Member 206 returns a BSTR converted to a managed string, unlike the int-returning member
		/// at 205.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(206)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CallbackTime();
		/// <summary>
		/// Member 207's text is copied into a managed string, and the native BSTR is released.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(207)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual string CtiGetPreviewInfo();
		/// <summary>
		/// Calls member 208 and returns its int unchanged.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(208), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiPreviewListEnd();
		/// <summary>
		/// strAgentID and strDeviceNo each become a temporary BSTR, in declaration order, and both
		/// are freed after the call; the result is an int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(209), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetAgentSplits([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string strAgentID, [global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string strDeviceNo);
		/// <summary>
		/// This member is declared before ID 211 although its ID is 212; calls bind by the number,
		/// so the ID must match the COM object's whatever the declaration order. nSplitCnt is
		/// passed by value, and strSplits is marshaled as a BSTR.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(212), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiLoginToSplit([global::System.Runtime.InteropServices.In] int nSplitCnt, [global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string strSplits);
		/// <summary>
		/// strSplit is copied to a BSTR for member 211 and freed afterward, and the int result is
		/// returned as is.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(211), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiLogoutSplit([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string strSplit);
		/// <summary>
		/// nOption is passed by value and sSplitID as a temporary BSTR. Member 213 returns an int,
		/// so no list comes back through this declaration.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(213), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		public extern virtual int CtiGetSplitAgents([global::System.Runtime.InteropServices.In] int nOption, [global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sSplitID);
	}
}
