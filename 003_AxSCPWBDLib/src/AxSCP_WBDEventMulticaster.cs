/*
 * Receives the control's COM event callbacks through the _DSCP_WBDEvents interface and forwards
 * each one to the owning AxSCP_WBD, which raises the matching .NET event with the parent as
 * sender.
 */
namespace AxSCP_WBDLib {
  using System;
  using System.Runtime.InteropServices;
  using System.Windows.Forms;

  /// <summary>
  ///Implements a multi-cast event. 
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  public class AxSCP_WBDEventMulticaster : SCP_WBDLib._DSCP_WBDEvents {
    /// <summary>
    /// Every callback dereferences this field, so a null parent makes each event throw.
    /// </summary>
    private AxSCP_WBD parent;

    public AxSCP_WBDEventMulticaster(AxSCP_WBD parent) {
      this.parent = parent;
    }

    public virtual void ReadyStateChange() {
      System.EventArgs e = new System.EventArgs();

      parent.RaiseOnReadyStateChange(parent,e);
    }

    public virtual void DataReceive() {
      System.EventArgs e = new System.EventArgs();

      parent.RaiseOnDataReceive(parent,e);
    }

    public virtual void DisConnectServer(int lErrorCode, string strECode) {
// Only this callback carries data, so its error code and text are packed into a dedicated event
// args type.
_DSCP_WBDEvents_DisConnectServerEvent e = new _DSCP_WBDEvents_DisConnectServerEvent(lErrorCode, strECode);

      parent.RaiseOnDisConnectServer(parent,e);
    }

    public virtual void ServerMessage() {
      System.EventArgs e = new System.EventArgs();

      parent.RaiseOnServerMessageEvent(parent,e);
    }

  }
}
