using System.Runtime.InteropServices;

namespace SCP_WBDLib {
	/// <summary>
	/// The control's coclass interface: its methods and its events together. New SCP_WBD()
	/// creates an SCP_WBDClass.
	/// </summary>
	[ComImport]
	[Guid("FA519CAE-743A-485F-8565-2580575DC6E3")]
	[CoClass(typeof(SCP_WBDClass))]
	public interface SCP_WBD : _DSCP_WBD, _DSCP_WBDEvents_Event {
	}

	/// <summary>
	/// The events of _DSCP_WBDEvents as .NET events. The ServerMessage event is named
	/// ServerMessageEvent here, because _DSCP_WBD already has a ServerMessage method that returns
	/// the message's text.
	/// </summary>
	[ComEventInterface(typeof(_DSCP_WBDEvents), typeof(_DSCP_WBDEvents_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface _DSCP_WBDEvents_Event {
		event _DSCP_WBDEvents_ReadyStateChangeEventHandler ReadyStateChange;
		event _DSCP_WBDEvents_DataReceiveEventHandler DataReceive;
		event _DSCP_WBDEvents_DisConnectServerEventHandler DisConnectServer;
		event _DSCP_WBDEvents_ServerMessageEventHandler ServerMessageEvent;
	}

	internal sealed partial class _DSCP_WBDEvents_EventProvider {
		// The interface's events, each handed to the add_/remove_ method of its name.
		event _DSCP_WBDEvents_ReadyStateChangeEventHandler _DSCP_WBDEvents_Event.ReadyStateChange {
			add { add_ReadyStateChange(value); }
			remove { remove_ReadyStateChange(value); }
		}

		event _DSCP_WBDEvents_DataReceiveEventHandler _DSCP_WBDEvents_Event.DataReceive {
			add { add_DataReceive(value); }
			remove { remove_DataReceive(value); }
		}

		event _DSCP_WBDEvents_DisConnectServerEventHandler _DSCP_WBDEvents_Event.DisConnectServer {
			add { add_DisConnectServer(value); }
			remove { remove_DisConnectServer(value); }
		}

		event _DSCP_WBDEvents_ServerMessageEventHandler _DSCP_WBDEvents_Event.ServerMessageEvent {
			add { add_ServerMessage(value); }
			remove { remove_ServerMessage(value); }
		}
	}
}
