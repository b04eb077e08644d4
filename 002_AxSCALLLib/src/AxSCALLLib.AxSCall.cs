/*
 * Wraps a COM CTI client control so Windows Forms code can use it as an ordinary control. AxHost
 * creates the control from the class identifier. AttachInterfaces then casts the control to
 * _DSCall and stores it in ocx, and CreateSink connects an AxSCallEventMulticaster to the
 * control's _DSCallEvents connection point; DetachSink later cuts that link through the stored
 * cookie. Calls flow outward through ocx, with arguments and results passed unchanged.
 * RaiseOnMessageArrive is the internal hook that delivers events to MessageArrive subscribers. All
 * three setup methods discard their exceptions, so a setup failure shows up later as an
 * InvalidActiveXStateException or as events that never arrive.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxSCALLLib {
    
    
    /// <summary>
    /// Hosts the CTI client control. Each member passes straight on to the control and throws
    /// InvalidActiveXStateException until the control has been created and its interface attached.
    /// </summary>
    [AxHost.ClsidAttribute("{618cb2bc-2366-4fce-91ab-be38b451caba}"), DefaultEvent("MessageArrive"), DesignTimeVisible(true)]
    public class AxSCall : AxHost {
        
        /// <summary>
        /// The control's dispatch interface, null until AttachInterfaces casts GetOcx's result
        /// successfully. Every public property and method tests it first, so it is the single flag
        /// for whether the control is usable. If the cast throws, it stays null unless
        /// AttachInterfaces runs again.
        /// </summary>
        private SCALLLib._DSCall ocx = null;
        
        /// <summary>
        /// The event sink handed to the connection point in CreateSink, built with a reference to
        /// this host. Holding it in a field keeps a managed reference to the sink for as long as
        /// the host lives.
        /// </summary>
        private AxSCallEventMulticaster eventMulticaster = null;
        
        /// <summary>
        /// The connection made in CreateSink, kept so DetachSink can disconnect it. If CreateSink
        /// failed, it is still null, and DetachSink's call on it throws a NullReferenceException
        /// that the catch there absorbs.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie = null;
        
        /// <summary>
        /// Passes the same class identifier as the ClsidAttribute, without braces. AxHost creates
        /// the control from this string, so it and the attribute should name the same class.
        /// </summary>
        public AxSCall() : base("618cb2bc-2366-4fce-91ab-be38b451caba") {
        }
        
        /// <summary>
        /// Handlers receive only a sender and plain EventArgs, so any details have to be read back
        /// from the control's members. It is the DefaultEvent in the class attributes, so the Forms
        /// designer wires this event when the control is double-clicked.
        /// </summary>
        public event EventHandler MessageArrive;
        
        /// <summary>
        /// Like every property below, the getter and setter each check ocx on their own and pass a
        /// different ActiveXInvokeKind, so the exception tells a caller whether a read or a write
        /// came too early. The name string is a literal, so renaming the property without changing
        /// it leaves the exception naming the old member.
        /// </summary>
        public virtual string AgentID {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Strings pass through untouched in both directions. The wrapper adds no trimming,
                // null handling or validation, so null or empty values reach the control, and come
                // back, exactly as given.
                return ocx.AgentID;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.AgentID = value;
            }
        }

        /// <summary>
        /// The value is held only by the control; this class keeps no field of its own. Reading it
        /// back after a set returns whatever the control reports rather than a cached copy.
        /// </summary>
        public virtual string Device {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("Device", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Device;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("Device", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Device = value;
            }
        }

        /// <summary>
        /// Passed as a plain string with no format check here. CtiSetServerIP takes no argument, so
        /// this class does not pass the value to it; any link between the two lies inside the
        /// control.
        /// </summary>
        public virtual string ServerIP {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("ServerIP", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ServerIP;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("ServerIP", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ServerIP = value;
            }
        }

        /// <summary>
        /// The value is handed on without any check here. ReloadConfig likewise takes no argument,
        /// so whatever it reloads is decided inside the control.
        /// </summary>
        public virtual string ConfigFile {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("ConfigFile", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ConfigFile;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("ConfigFile", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ConfigFile = value;
            }
        }

        /// <summary>
        /// The wrapper neither masks, copies nor clears this value; it exists only inside the
        /// control and is read back from there.
        /// </summary>
        public virtual string AgentLoginPasswd {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentLoginPasswd", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.AgentLoginPasswd;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentLoginPasswd", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.AgentLoginPasswd = value;
            }
        }

        /// <summary>
        /// No method in this class takes AgentCurrentPasswd or AgentNewPasswd as arguments, so
        /// their values reach the control only through these setters.
        /// </summary>
        public virtual string AgentCurrentPasswd {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentCurrentPasswd", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.AgentCurrentPasswd;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentCurrentPasswd", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.AgentCurrentPasswd = value;
            }
        }

        public virtual string AgentNewPasswd {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentNewPasswd", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.AgentNewPasswd;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentNewPasswd", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.AgentNewPasswd = value;
            }
        }

        public virtual string CallID {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("CallID", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.CallID;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("CallID", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.CallID = value;
            }
        }

        /// <summary>
        /// An int passed through without a range check. Negative or out-of-range values go straight
        /// to the control, which alone decides how to treat them.
        /// </summary>
        public virtual int CallIndex {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("CallIndex", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.CallIndex;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("CallIndex", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.CallIndex = value;
            }
        }

        /// <summary>
        /// Set like the others with no check. The parameterless call methods below, such as
        /// CtiMakeCall, CtiConsultEx and CtiTransfer, cannot receive this value from the wrapper as
        /// an argument.
        /// </summary>
        public virtual string Destination {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("Destination", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Destination;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("Destination", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Destination = value;
            }
        }

        /// <summary>
        /// Typed int, and the wrapper places no limit on its values, so any int passes unchanged in
        /// either direction.
        /// </summary>
        public virtual int Remote {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("Remote", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Remote;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("Remote", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Remote = value;
            }
        }

        public virtual string SVCName {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("SVCName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.SVCName;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("SVCName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.SVCName = value;
            }
        }

        public virtual string ReservedData {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("ReservedData", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.ReservedData;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("ReservedData", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.ReservedData = value;
            }
        }

        /// <summary>
        /// Another int forwarded unchecked. Which values mean anything is defined by the control,
        /// not by this class.
        /// </summary>
        public virtual int TrsMode {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("TrsMode", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.TrsMode;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("TrsMode", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.TrsMode = value;
            }
        }

        public virtual string GroupIDString {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("GroupIDString", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.GroupIDString;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("GroupIDString", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.GroupIDString = value;
            }
        }

        public virtual string OptionData {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("OptionData", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.OptionData;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("OptionData", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.OptionData = value;
            }
        }

        public virtual string NoAnsDisconnectOption {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("NoAnsDisconnectOption", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.NoAnsDisconnectOption;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("NoAnsDisconnectOption", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.NoAnsDisconnectOption = value;
            }
        }

        /// <summary>
        /// A single string. Any list format inside it is defined by the control; the wrapper does
        /// no splitting or joining.
        /// </summary>
        public virtual string AgentsList {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentsList", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.AgentsList;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("AgentsList", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.AgentsList = value;
            }
        }

        /// <summary>
        /// Same as AgentsList: one opaque string, with no parsing here.
        /// </summary>
        public virtual string GroupList {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("GroupList", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.GroupList;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("GroupList", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.GroupList = value;
            }
        }

        public virtual string GroupsExList {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("GroupsExList", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.GroupsExList;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("GroupsExList", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.GroupsExList = value;
            }
        }

        public virtual string IncomingExtInfo {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("IncomingExtInfo", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.IncomingExtInfo;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("IncomingExtInfo", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.IncomingExtInfo = value;
            }
        }

        public virtual string DestinationMsg {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("DestinationMsg", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.DestinationMsg;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("DestinationMsg", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.DestinationMsg = value;
            }
        }

        /// <summary>
        /// Message is a property, separate from the ArrivedMessage and ArrivedMessageDesc methods.
        /// Each is a distinct call on the control, and the wrapper caches none of them.
        /// </summary>
        public virtual string Message {
            get {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("Message", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Message;
            }
            set {
                if (ocx == null) {
                    throw new AxHost.InvalidActiveXStateException("Message", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Message = value;
            }
        }

        /// <summary>
        /// Like the other int-returning methods, the result comes back as-is. The wrapper raises no
        /// exception for a failure code, so callers must inspect the value themselves.
        /// </summary>
        public virtual int CtiLogin() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiLogin", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiLogin();
        }

        /// <summary>
        /// String results are returned exactly as the control produced them, with no parsing here.
        /// </summary>
        public virtual string CtiGetMyInfo() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGetMyInfo", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGetMyInfo();
        }

        public virtual int CtiLogout() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiLogout", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiLogout();
        }

        /// <summary>
        /// A separate call on the control. The wrapper stores no result of earlier calls, so
        /// whatever this reports comes from state kept inside the control.
        /// </summary>
        public virtual int LastReturnValue() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("LastReturnValue", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.LastReturnValue();
        }

        /// <summary>
        /// The option code goes through unchecked. The valid values are defined by the control, not
        /// by this class.
        /// </summary>
        public virtual int CtiBreak(int nOption) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiBreak", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiBreak(nOption);
        }

        /// <summary>
        /// Same as CtiBreak: nbOption reaches the control unvalidated.
        /// </summary>
        public virtual int CtiDND(int nbOption) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiDND", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiDND(nbOption);
        }

        /// <summary>
        /// Takes no arguments, so its outcome can depend only on state already held inside the
        /// control or beyond it.
        /// </summary>
        public virtual int CtiMakeCall() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiMakeCall", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiMakeCall();
        }

        public virtual int CtiAnswer() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiAnswer", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiAnswer();
        }

        public virtual int CtiDisconnect() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiDisconnect", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiDisconnect();
        }

        public virtual int CtiHold() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiHold", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiHold();
        }

        public virtual int CtiRetrieve() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiRetrieve", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiRetrieve();
        }

        /// <summary>
        /// CtiConsultEx, CtiTransferEx and CtiTransfer are distinct calls on the control. The
        /// wrapper does not sequence them, so any order required between them is enforced, if at
        /// all, by the control.
        /// </summary>
        public virtual int CtiConsultEx() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiConsultEx", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiConsultEx();
        }

        public virtual int CtiTransferEx() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiTransferEx", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiTransferEx();
        }

        public virtual int CtiTransfer() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiTransfer", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiTransfer();
        }

        public virtual int CtiReconnect() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiReconnect", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiReconnect();
        }

        public virtual int CtiConference() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiConference", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiConference();
        }

        public virtual int CtiEndReady() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiEndReady", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiEndReady();
        }

        /// <summary>
        /// Read separately from the int-returning calls. Nothing in this class ties the text to a
        /// particular earlier call.
        /// </summary>
        public virtual string CtiErrorMessage() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiErrorMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiErrorMessage();
        }

        public virtual string CtiWhoIsCaller() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiWhoIsCaller", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiWhoIsCaller();
        }

        public virtual int CtiReceiveMessage() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiReceiveMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiReceiveMessage();
        }

        /// <summary>
        /// Returns an int, not the list. The AgentsList property is a separate member, and this
        /// class moves nothing between the two.
        /// </summary>
        public virtual int CtiGetAgentsList(int nOption) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGetAgentsList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGetAgentsList(nOption);
        }

        public virtual int CtiCallbackCount() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiCallbackCount", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiCallbackCount();
        }

        public virtual int CtiCallbackDone() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiCallbackDone", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiCallbackDone();
        }

        /// <summary>
        /// nCount is passed unchecked. The wrapper does not compare it with CtiCallbackCount's
        /// result, so a caller that wants them consistent must arrange that itself.
        /// </summary>
        public virtual int CtiCallbackList(int nCount) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiCallbackList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiCallbackList(nCount);
        }

        public virtual int CtiAbandonedDone() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiAbandonedDone", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiAbandonedDone();
        }

        public virtual int CtiAbandonedCount() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiAbandonedCount", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiAbandonedCount();
        }

        /// <summary>
        /// Same pattern as CtiCallbackList: nCount is not compared against CtiAbandonedCount here.
        /// </summary>
        public virtual int CtiAbandonedList(int nCount) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiAbandonedList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiAbandonedList(nCount);
        }

        /// <summary>
        /// Each call goes to the control again. The wrapper keeps no copy between this method and
        /// ArrivedMessageDesc.
        /// </summary>
        public virtual string ArrivedMessage() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("ArrivedMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ArrivedMessage();
        }

        public virtual string ArrivedMessageDesc() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("ArrivedMessageDesc", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ArrivedMessageDesc();
        }

        /// <summary>
        /// nIndex passes through without a bounds check; out-of-range handling belongs to the
        /// control.
        /// </summary>
        public virtual string CtiAgentCallState(int nIndex) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiAgentCallState", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiAgentCallState(nIndex);
        }

        public virtual int CtiResetCallInfoList(int nIndex) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiResetCallInfoList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiResetCallInfoList(nIndex);
        }

        public virtual int CtiGetGroupsEx(int nOption) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGetGroupsEx", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGetGroupsEx(nOption);
        }

        public virtual int CtiSetServerIP() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiSetServerIP", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiSetServerIP();
        }

        /// <summary>
        /// sData is forwarded as one string, so its content format is whatever the control expects.
        /// Null or empty passes through untouched.
        /// </summary>
        public virtual int CtiGroupInfoChange(string sData) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGroupInfoChange", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGroupInfoChange(sData);
        }

        public virtual string CtiGetSystemWideParameter(int nOption) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGetSystemWideParameter", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGetSystemWideParameter(nOption);
        }

        public virtual int CtiEmergencyRecording(string sData) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiEmergencyRecording", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiEmergencyRecording(sData);
        }

        /// <summary>
        /// Returns nothing, so unlike most methods here there is no status value to check after the
        /// call.
        /// </summary>
        public virtual void ReloadConfig() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("ReloadConfig", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ReloadConfig();
        }

        public virtual string CtiGetMyBlendInfo() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGetMyBlendInfo", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGetMyBlendInfo();
        }

        public virtual string CtiUpdateAgentInfo(int nOption) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiUpdateAgentInfo", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiUpdateAgentInfo(nOption);
        }

        /// <summary>
        /// Takes and returns strings, while CtiGroupResultCodeReg with the same kind of argument
        /// returns an int. Both forward sData unchanged.
        /// </summary>
        public virtual string CtiGroupResultCodeList(string sData) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGroupResultCodeList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGroupResultCodeList(sData);
        }

        public virtual int CtiGroupResultCodeReg(string sData) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGroupResultCodeReg", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGroupResultCodeReg(sData);
        }

        public virtual string CtiGetServerTime() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGetServerTime", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGetServerTime();
        }

        /// <summary>
        /// Takes a short to match the control. A caller holding an int variable must cast it, while
        /// an in-range int constant converts implicitly.
        /// </summary>
        public virtual void CtiSetLoglevel(short nlevel) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiSetLoglevel", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.CtiSetLoglevel(nlevel);
        }

        /// <summary>
        /// Both strings go through unchecked and in this order. Swapping the agent and device
        /// arguments still compiles, since both are strings.
        /// </summary>
        public virtual int CtiGetAgentSplits(string strAgentID, string strDeviceNo) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGetAgentSplits", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGetAgentSplits(strAgentID, strDeviceNo);
        }

        /// <summary>
        /// nSplitCnt is not checked against how many entries strSplits holds; the wrapper sends
        /// both exactly as given.
        /// </summary>
        public virtual int CtiLoginToSplit(int nSplitCnt, string strSplits) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiLoginToSplit", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiLoginToSplit(nSplitCnt, strSplits);
        }

        public virtual int CtiLogoutSplit(string strSplit) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiLogoutSplit", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiLogoutSplit(strSplit);
        }

        /// <summary>
        /// nOption and sSplitID are forwarded together with no validation of either.
        /// </summary>
        public virtual int CtiGetSplitAgents(int nOption, string sSplitID) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("CtiGetSplitAgents", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CtiGetSplitAgents(nOption, sSplitID);
        }

        /// <summary>
        /// Relies on AttachInterfaces having already set ocx, because ocx is the source handed to
        /// the connection point. If ocx is null or the control offers no _DSCallEvents connection
        /// point, the exception is discarded: cookie stays null and the control has no sink to
        /// call, although method calls may still work.
        /// </summary>
        protected override void CreateSink() {
            try {
                eventMulticaster = new AxSCallEventMulticaster(this);
                // Registers eventMulticaster as the sink for _DSCallEvents on the control. The
                // returned cookie is this class's only handle for undoing that registration.
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(SCALLLib._DSCallEvents));
            }
            catch (Exception) {
            }
        }
        
        /// <summary>
        /// Cuts the event connection so the control stops calling the sink. Any exception is
        /// discarded, so teardown continues even when no connection was ever made.
        /// </summary>
        protected override void DetachSink() {
            try {
                cookie.Disconnect();
            }
            catch (Exception) {
            }
        }
        
        /// <summary>
        /// A GetOcx result that lacks _DSCall makes the cast throw InvalidCastException. The catch
        /// then leaves ocx null, and every member reports that state as
        /// InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                ocx = (SCALLLib._DSCall)GetOcx();
            }
            catch (Exception) {
            }
        }
        
        /// <summary>
        /// Internal, so only code in this assembly can raise MessageArrive. With no subscribers it
        /// does nothing. sender and e are forwarded unchanged rather than replaced with this
        /// control.
        /// </summary>
        internal void RaiseOnMessageArrive(object sender, EventArgs e) {
            if (MessageArrive != null) MessageArrive(sender, e);
        }
    }
}
