/*
 * Hosts a COM wallboard client control in Windows Forms. AttachInterfaces stores the cast
 * interface in ocx, CreateSink connects an AxSCP_WBDEventMulticaster to the _DSCP_WBDEvents
 * connection point, and DetachSink disconnects it. Public members forward to ocx unchanged and
 * throw InvalidActiveXStateException while it is null. Four events surface here; only
 * DisConnectServer carries data, wrapped in its own event-argument class.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxSCP_WBDLib {
  /// <summary>
  /// The error code and its text that come with the DisConnectServer event.
  /// </summary>
  public class _DSCP_WBDEvents_DisConnectServerEvent {
    /// <summary>
    /// Public fields set once by the constructor and never validated. A handler can change them,
    /// and later handlers on the same event then see the change.
    /// </summary>
    public int lErrorCode;
    public string strECode;

    public _DSCP_WBDEvents_DisConnectServerEvent(int lErrorCode, string strECode) {
      this.lErrorCode = lErrorCode;
      this.strECode = strECode;
    }
  }

  /// <summary>
  /// Matches the shape of the DisConnectServer event: a sender plus the error details object.
  /// </summary>
  public delegate void _DSCP_WBDEvents_DisConnectServerEventHandler(object sender, _DSCP_WBDEvents_DisConnectServerEvent e);

  /// <summary>
  /// Hosts the wallboard client control. The control's ServerMessage event is ServerMessageEvent
  /// here, because ServerMessage is already the method that reads the message's text.
  /// </summary>
  [AxHost.ClsidAttribute("{c23ce03b-e8f1-4a46-91a9-524de9c0fcdc}"), DefaultEvent("ReadyStateChange"), DesignTimeVisible(true)]
  public class AxSCP_WBD : AxHost {
    /// <summary>
    /// Null until AttachInterfaces succeeds; every public member of this class checks it before
    /// forwarding.
    /// </summary>
    private SCP_WBDLib._DSCP_WBD ocx = null;

    private AxSCP_WBDEventMulticaster eventMulticaster = null;
    private AxHost.ConnectionPointCookie cookie = null;

    public AxSCP_WBD() : base("c23ce03b-e8f1-4a46-91a9-524de9c0fcdc") {
      // Registers AboutBox with AxHost as the handler for its about-box request. If that request
      // comes before the control is attached, AboutBox throws InvalidActiveXStateException.
      SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
    }

    /// <summary>
    /// ReadyStateChange, DataReceive and ServerMessageEvent carry plain EventArgs, so their
    /// handlers must read any data back through the control's members.
    /// </summary>
    public event EventHandler ReadyStateChange;
    public event EventHandler DataReceive;
    public event _DSCP_WBDEvents_DisConnectServerEventHandler DisConnectServer;
    public event EventHandler ServerMessageEvent;

    /// <summary>
    /// An int passed both ways unchecked; the wrapper keeps no copy.
    /// </summary>
    public virtual int DataCount {
      get {
        if (ocx == null) {
          throw new AxHost.InvalidActiveXStateException("DataCount", AxHost.ActiveXInvokeKind.PropertyGet);
        }
        return ocx.DataCount;
      }
      set {
        if (ocx == null) {
          throw new AxHost.InvalidActiveXStateException("DataCount", AxHost.ActiveXInvokeKind.PropertySet);
        }
        ocx.DataCount = value;
      }
    }

    /// <summary>
    /// SetSVRIP and SetnPort return nothing, and this class has no getter for either value, so what
    /// the control holds can only be learned from the control itself.
    /// </summary>
    public virtual void SetSVRIP(string lpszSVRIP) {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("SetSVRIP", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      ocx.SetSVRIP(lpszSVRIP);
    }

    public virtual void SetnPort(int lSVRPort) {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("SetnPort", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      ocx.SetnPort(lSVRPort);
    }

    /// <summary>
    /// Connect and Disconnect return the control's int result unchanged; a failure code raises no
    /// exception here.
    /// </summary>
    public virtual int Connect() {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("Connect", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      return ocx.Connect();
    }

    public virtual int Disconnect() {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("Disconnect", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      return ocx.Disconnect();
    }

    public virtual void SetAgtID(string lpszAgtID) {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("SetAgtID", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      ocx.SetAgtID(lpszAgtID);
    }

    public virtual void SetAgtTel(string lpszAgtTel) {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("SetAgtTel", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      ocx.SetAgtTel(lpszAgtTel);
    }

    public virtual string ServerMessage() {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("ServerMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      return ocx.ServerMessage();
    }

    public virtual void SaveDataProcess(int lDataIndex, int lValue) {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("SaveDataProcess", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      ocx.SaveDataProcess(lDataIndex, lValue);
    }

    /// <summary>
    /// nGroup is a short, so an int variable needs an explicit cast. Neither index is range-checked
    /// here.
    /// </summary>
    public virtual string strReturnValue(short nGroup, int lDataIndex) {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("strReturnValue", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      return ocx.strReturnValue(nGroup, lDataIndex);
    }

    public virtual void MGroupCHG(string strGroupIndex) {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("MGroupCHG", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      ocx.MGroupCHG(strGroupIndex);
    }

    public virtual void AboutBox() {
      if (ocx == null) {
        throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
      }
      ocx.AboutBox();
    }

    /// <summary>
    /// Failures are discarded, leaving cookie null so the control has no sink to call.
    /// </summary>
    protected override void CreateSink() {
      try {
        eventMulticaster = new AxSCP_WBDEventMulticaster(this);
        cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(SCP_WBDLib._DSCP_WBDEvents));
      }
      catch (Exception) {
      }
    }

    protected override void DetachSink() {
      try {
        cookie.Disconnect();
      }
      catch (Exception) {
      }
    }

    protected override void AttachInterfaces() {
      try {
        ocx = (SCP_WBDLib._DSCP_WBD)GetOcx();
      }
      catch (Exception) {
      }
    }

    internal void RaiseOnReadyStateChange(object sender, EventArgs e) {
      if (ReadyStateChange != null) ReadyStateChange(sender, e);
    }

    internal void RaiseOnDataReceive(object sender, EventArgs e) {
      if (DataReceive != null) DataReceive(sender, e);
    }

    /// <summary>
    /// The only raiser that passes a typed argument, and the same object goes to every subscriber.
    /// </summary>
    internal void RaiseOnDisConnectServer(object sender, _DSCP_WBDEvents_DisConnectServerEvent e) {
      if (DisConnectServer != null) DisConnectServer(sender, e);
    }

    internal void RaiseOnServerMessageEvent(object sender, EventArgs e) {
      if (ServerMessageEvent != null) ServerMessageEvent(sender, e);
    }
  }
}
