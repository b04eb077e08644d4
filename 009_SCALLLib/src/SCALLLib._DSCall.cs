/*
 * Declares the managed view of a COM control that is reached only through IDispatch: a dispatch
 * interface of properties and methods, an interface that joins it with a one-event interface, and
 * the property and event declarations of the SCallClass partial class. Every call is bound by its
 * DispId, so the control matches members by number, and the managed names and the order of
 * declarations mean nothing to it. No member has a body: the MethodImpl attribute with
 * InternalCall and MethodCodeType.Runtime makes the runtime supply the call into the COM object.
 * Strings cross as BSTRs and ints as 32-bit integers, and every property value is held inside the
 * COM object rather than in a managed field.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace SCALLLib
{
	/// <summary>
	/// The control's dispatch interface, with the members the agent desktop uses: the properties
	/// that carry a request's arguments and its results (DispIds 1 to 23) and the methods of
	/// SCallClass under the same DispIds.
	/// </summary>
	[global::System.Runtime.InteropServices.ComImport, global::System.Runtime.InteropServices.Guid("F27C9901-6071-4FCE-9EA3-18148D4B283F"), global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden), global::System.Runtime.InteropServices.InterfaceType(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DSCall
	{
		/// <summary>
		/// Both accessors go through IDispatch property get and put under this number. The getter's
		/// BSTR is copied into a new .NET string, and a null string assigned here reaches the
		/// control as a null BSTR.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(1)]
		string AgentID { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Same BSTR marshalling as AgentID. Renaming this property changes nothing on the
		/// control's side, but changing the DispId would address a different member.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(2)]
		string Device { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A plain BSTR string, so the text is passed exactly as given. Nothing in this declaration
		/// checks that it is an address.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(3)]
		string ServerIP { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Passed as text with no check on this side. ReloadConfig at DispId 186 takes no argument
		/// and shares no declared link with this property.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(4)]
		string ConfigFile { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// One of three separate password strings under DispIds 5, 6 and 7. Each number is its own
		/// value on the control, so setting one leaves the other two as they were.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(5)]
		string AgentLoginPasswd { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Separate from AgentLoginPasswd and AgentNewPasswd because it has its own DispId, even
		/// though all three share the same string type.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(6)]
		string AgentCurrentPasswd { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Held by the control under DispId 7, apart from the two password properties before it.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(7)]
		string AgentNewPasswd { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Typed as a BSTR string, unlike CallIndex at DispId 9, so any numeric call identifier is
		/// read and written in its text form.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(8)]
		string CallID { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Without a MarshalAs attribute the int crosses as a 32-bit signed value, so the range is
		/// that of int, from -2147483648 to 2147483647.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(9)]
		int CallIndex { [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A string value. CtiMakeCall at DispId 75 takes no parameter, so a destination cannot be
		/// handed to that method directly.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(10)]
		string Destination { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Declared as int, not bool or an enum, so any 32-bit value is accepted by the
		/// declaration, and the control alone decides what each value means.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(11)]
		int Remote { [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Another BSTR string property, with no length limit applied on the managed side.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(12)]
		string SVCName { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A BSTR string. Its content is opaque to the declarations: no format is imposed here.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(13)]
		string ReservedData { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A 32-bit integer with no enum type, so callers pass raw numbers and the declaration
		/// gives them no names.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(14)]
		int TrsMode { [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Held as a single string, so a group id is passed as text rather than as a number.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(15)]
		string GroupIDString { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A single BSTR. Any structure inside the text is left to the control and its callers.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(16)]
		string OptionData { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Typed as a string, so a numeric setting must be assigned as text, for example "1" rather
		/// than 1.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(17)]
		string NoAnsDisconnectOption { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// One BSTR rather than an array, so any list is packed into one string whose separator the
		/// declarations do not define. CtiGetAgentsList returns an int, not this text.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(18)]
		string AgentsList { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Like AgentsList, a list carried in one string, with no element type declared.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(19)]
		string GroupList { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A third list held as one string. CtiGetGroupsEx at DispId 174 returns an int, not text.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(20)]
		string GroupsExList { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A BSTR string that can be both read and written through IDispatch.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(21)]
		string IncomingExtInfo { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A string value of its own, separate from Message at DispId 23 because dispatch tells
		/// them apart by number.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(22)]
		string DestinationMsg { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Not the same member as the ArrivedMessage method at DispId 135: the numbers differ, so
		/// the two can hold different text.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(23)]
		string Message { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// PreserveSig keeps the declared int as the method's own return value rather than an out
		/// value behind an HRESULT. The method takes no arguments, so any agent id or password it
		/// needs can only come from state the control already holds, such as the properties above.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(67), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiLogin();
		/// <summary>
		/// The returned BSTR is copied into a .NET string. A null BSTR from the control becomes a
		/// null string, so callers should allow for null as well as empty text.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(68)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string CtiGetMyInfo();
		/// <summary>
		/// No parameters and an int result. It names no agent, so it acts on whatever state the
		/// control holds at the time of the call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(69), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiLogout();
		/// <summary>
		/// Takes no arguments, so its result can only reflect state inside the control. The order
		/// of calls therefore matters: it answers for whatever ran before it.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(70), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int LastReturnValue();
		/// <summary>
		/// The [In] attribute on a value-type int only states the default direction, and the value
		/// is copied to the control once.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(71), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiBreak([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Takes a single int under the name nbOption. The declaration sets no range, so any 32-bit
		/// value is passed through.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(72), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiDND([global::System.Runtime.InteropServices.In] int nbOption);
		/// <summary>
		/// Carries no destination argument, so a number to call cannot be given through this method
		/// itself.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(75), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiMakeCall();
		/// <summary>
		/// Like the other parameterless Cti methods, it returns an int and depends only on the
		/// control's current state.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(76), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiAnswer();
		/// <summary>
		/// Same shape as CtiAnswer: no parameters and an int result. It does not say which call, so
		/// any call selection comes from control state.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(77), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiDisconnect();
		/// <summary>
		/// No arguments and an int result under DispId 78, next to CtiRetrieve at 79.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(78), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiHold();
		/// <summary>
		/// Takes no call identifier, so it works on whatever the control has recorded as the
		/// current call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(79), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiRetrieve();
		/// <summary>
		/// DispId 80 differs from CtiTransferEx at 81 and CtiTransfer at 82, so these are distinct
		/// members at the dispatch level even where their names look alike.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(80), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiConsultEx();
		/// <summary>
		/// A separate dispatch member from CtiTransfer, because each is invoked by its own number.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(81), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiTransferEx();
		/// <summary>
		/// The same int-returning shape as CtiTransferEx, but invoked under its own DispId.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(82), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiTransfer();
		/// <summary>
		/// No parameters and an int result. The numbering jumps to 83 here, and since binding is by
		/// number the gaps have no effect on these calls.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(83), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiReconnect();
		/// <summary>
		/// DispId 85. A parameterless call whose int result is passed back unchanged because of
		/// PreserveSig.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(85), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiConference();
		/// <summary>
		/// Another parameterless int method, invoked under DispId 89.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(89), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiEndReady();
		/// <summary>
		/// Returns text rather than a code, copied from a BSTR into a new .NET string on each call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(95)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string CtiErrorMessage();
		/// <summary>
		/// Takes no call index, so it can only report on a call the control already has selected.
		/// The result arrives as a string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(96)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string CtiWhoIsCaller();
		/// <summary>
		/// Returns an int rather than the message text. ArrivedMessage and ArrivedMessageDesc at
		/// DispIds 135 and 136 are the string-returning members.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(98), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiReceiveMessage();
		/// <summary>
		/// The int option is passed by value and the result is an int code. The AgentsList string
		/// property has its own DispId, 18.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(103), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiGetAgentsList([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Forms a group with CtiCallbackDone and CtiCallbackList under DispIds 107, 108 and 111,
		/// matching the abandoned-call trio at 113 to 115.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(107), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiCallbackCount();
		/// <summary>
		/// No parameters and an int result. It names no callback, so any selection is control
		/// state.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(108), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiCallbackDone();
		/// <summary>
		/// The count is a plain int, so the declaration allows zero or negative values and leaves
		/// their meaning to the control.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(111), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiCallbackList([global::System.Runtime.InteropServices.In] int nCount);
		/// <summary>
		/// Parameterless and int-returning, like CtiCallbackDone, under DispId 113.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(113), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiAbandonedDone();
		/// <summary>
		/// Returns its count as a 32-bit int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(114), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiAbandonedCount();
		/// <summary>
		/// Same shape as CtiCallbackList, taking an int nCount and returning an int.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(115), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiAbandonedList([global::System.Runtime.InteropServices.In] int nCount);
		/// <summary>
		/// Takes no argument and returns text, so each call reads whatever the control holds at
		/// that moment.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(135)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string ArrivedMessage();
		/// <summary>
		/// A separate string member under DispId 136. The declarations do not tie its text to
		/// ArrivedMessage's.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(136)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string ArrivedMessageDesc();
		/// <summary>
		/// Takes its index as a parameter instead of reading the CallIndex property, and returns
		/// the result as a string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(164)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string CtiAgentCallState([global::System.Runtime.InteropServices.In] int nIndex);
		/// <summary>
		/// Also takes an explicit int index, passed by value, and returns an int code.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(172), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiResetCallInfoList([global::System.Runtime.InteropServices.In] int nIndex);
		/// <summary>
		/// Returns an int, while GroupsExList at DispId 20 is the string property with a similar
		/// name.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(174), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiGetGroupsEx([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Takes no address. ServerIP at DispId 3 is the string property with the matching name,
		/// but no declared link ties the two together.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(177), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiSetServerIP();
		/// <summary>
		/// For an [In] BSTR parameter the marshaller makes a BSTR copy of the string for the call
		/// and frees it afterwards, so the control never holds the managed string itself.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(182), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiGroupInfoChange([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData);
		/// <summary>
		/// An int option goes in and text comes out. No mapping from option numbers to parameters
		/// is declared here.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(183)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string CtiGetSystemWideParameter([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Takes its data as a single BSTR string and returns an int code.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(184), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiEmergencyRecording([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData);
		/// <summary>
		/// Declared void with PreserveSig, so callers receive no result code from this method.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(186), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		void ReloadConfig();
		/// <summary>
		/// Returns a string and takes no input, so its text reflects the control's state at the
		/// time of the call.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(189)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string CtiGetMyBlendInfo();
		/// <summary>
		/// Despite taking only an int option, it returns a string rather than a status code.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(190)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string CtiUpdateAgentInfo([global::System.Runtime.InteropServices.In] int nOption);
		/// <summary>
		/// Takes text and returns text. Both cross as BSTRs, and a null return becomes a null
		/// string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(194)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string CtiGroupResultCodeList([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData);
		/// <summary>
		/// Same input as CtiGroupResultCodeList, but returns an int instead of text.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(195), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiGroupResultCodeReg([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sData);
		/// <summary>
		/// The time comes back as a string, not a DateTime, so any parsing is left to the caller.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(197)][return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)][global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		string CtiGetServerTime();
		/// <summary>
		/// The only short parameter here: it crosses as a 16-bit value, so callers holding an int
		/// must cast it, and only -32768 to 32767 can be passed.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(204), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		void CtiSetLoglevel([global::System.Runtime.InteropServices.In] short nlevel);
		/// <summary>
		/// Both strings are positional BSTRs, agent id first and device number second. Swapping the
		/// arguments compiles but sends them the other way round.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(209), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiGetAgentSplits([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string strAgentID, [global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string strDeviceNo);
		/// <summary>
		/// The count and the split text are independent arguments. Nothing here checks that they
		/// agree, so a count of 3 with text naming two splits is passed exactly as given.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(212), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiLoginToSplit([global::System.Runtime.InteropServices.In] int nSplitCnt, [global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string strSplits);
		/// <summary>
		/// Declared after DispId 212 even though its number is 211. Since binding is by number, the
		/// order of declarations does not matter.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(211), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiLogoutSplit([global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string strSplit);
		/// <summary>
		/// Takes an int option followed by a BSTR split id, in that order, and returns an int code.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(213), global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), global::System.Runtime.InteropServices.PreserveSig]
		int CtiGetSplitAgents([global::System.Runtime.InteropServices.In] int nOption, [global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr), global::System.Runtime.InteropServices.In] string sSplitID);
	}

	/// <summary>
	/// The control's coclass interface: its methods and its events together. New SCall() creates
	/// an SCallClass.
	/// </summary>
	[global::System.Runtime.InteropServices.ComImport, global::System.Runtime.InteropServices.Guid("F27C9901-6071-4FCE-9EA3-18148D4B283F"), global::System.Runtime.InteropServices.CoClass(typeof(global::SCALLLib.SCallClass))]
	public interface SCall : global::SCALLLib._DSCall, global::SCALLLib._DSCallEvents_Event
	{
	}

	/// <summary>
	/// The events of _DSCallEvents as .NET events.
	/// </summary>
	[global::System.Runtime.InteropServices.ComVisible(false), global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	public interface _DSCallEvents_Event
	{
		/// <summary>
		/// The interface's only event. SCall inherits this interface, so a variable typed as SCall
		/// exposes both the dispatch members and this event.
		/// </summary>
		event global::SCALLLib._DSCallEvents_MessageArriveEventHandler MessageArrive;
	}

	/// <summary>
	/// The properties of _DSCall and the event of _DSCallEvents; the methods are in
	/// interop.SCALLLib.cs.
	/// </summary>
	public partial class SCallClass
	{
		/// <summary>
		/// extern with no body: the runtime routes both accessors to the COM object, so there is no
		/// managed backing field, and each read is a fresh call that returns a new string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(1)]
		public extern virtual string AgentID { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// This DispId has to equal the one on _DSCall. If the two differ, the class and the
		/// interface address different members of the control.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(2)]
		public extern virtual string Device { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A string that crosses as a BSTR, with the same DispId as the interface property.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(3)]
		public extern virtual string ServerIP { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Reading this property asks the control each time. Nothing is cached on the managed side.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(4)]
		public extern virtual string ConfigFile { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Marshalled as a BSTR in both directions, like the interface's property under DispId 5.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(5)]
		public extern virtual string AgentLoginPasswd { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// The same extern accessor pattern, under DispId 6.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(6)]
		public extern virtual string AgentCurrentPasswd { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// DispId 7. The value stays in the control, not in a managed field.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(7)]
		public extern virtual string AgentNewPasswd { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Typed as a string to match the interface's DispId 8.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(8)]
		public extern virtual string CallID { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// An int without MarshalAs, so it crosses as a 32-bit signed value.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(9)]
		public extern virtual int CallIndex { [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Under DispId 10. A null string is sent as a null BSTR.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(10)]
		public extern virtual string Destination { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A 32-bit int, with no bool conversion applied on the managed side.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(11)]
		public extern virtual int Remote { [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A BSTR string whose accessors the runtime supplies.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(12)]
		public extern virtual string SVCName { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Under DispId 13. Virtual like every member here, so it can be overridden, though the
		/// default accessors still call into the COM object.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(13)]
		public extern virtual string ReservedData { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// An int property under DispId 14, declared with the same type as on the interface.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(14)]
		public extern virtual int TrsMode { [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Crosses as a BSTR in both directions.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(15)]
		public extern virtual string GroupIDString { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A string property under DispId 16, with no value kept on the managed side.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(16)]
		public extern virtual string OptionData { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Must be assigned as text, because its type is string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(17)]
		public extern virtual string NoAnsDisconnectOption { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// One BSTR holding the whole list.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(18)]
		public extern virtual string AgentsList { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Under DispId 19, a list carried as a single string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(19)]
		public extern virtual string GroupList { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Under DispId 20, also a single string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(20)]
		public extern virtual string GroupsExList { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// A BSTR string. Each read is a new call into the control.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(21)]
		public extern virtual string IncomingExtInfo { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// Under DispId 22, separate from Message at 23.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(22)]
		public extern virtual string DestinationMsg { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// The last property in the DispId 1 to 23 range, again a BSTR string.
		/// </summary>
		[global::System.Runtime.InteropServices.DispId(23)]
		public extern virtual string Message { [return: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: global::System.Runtime.InteropServices.MarshalAs(UnmanagedType.BStr)] [global::System.Runtime.CompilerServices.MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
		/// <summary>
		/// extern like the properties: the runtime supplies the add and remove accessors.
		/// </summary>
		public extern virtual event global::SCALLLib._DSCallEvents_MessageArriveEventHandler MessageArrive;
	}
}
