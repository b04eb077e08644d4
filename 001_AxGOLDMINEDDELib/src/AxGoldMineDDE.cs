using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxGOLDMINEDDELib {
    /// <summary>
    /// Holds the text the control sends with each event, passed on unchanged.
    /// </summary>
    public class _DGoldMineDDEEvents_OnGmDDEEventEvent {
        public string strEvent;

        public _DGoldMineDDEEvents_OnGmDDEEventEvent(string strEvent) {
            this.strEvent = strEvent;
        }
    }

    public delegate void _DGoldMineDDEEvents_OnGmDDEEventEventHandler(object sender, _DGoldMineDDEEvents_OnGmDDEEventEvent e);

    [AxHost.ClsidAttribute("{744547a4-e75b-494b-9b0d-70d9240f421f}"), DefaultEvent("OnGmDDEEvent"), DesignTimeVisible(true)]
    public class AxGoldMineDDE : AxHost {
        private GOLDMINEDDELib._DGoldMineDDE ocx = null;

        private AxGoldMineDDEEventMulticaster eventMulticaster = null;
        private AxHost.ConnectionPointCookie cookie = null;

        public AxGoldMineDDE() : base("744547a4-e75b-494b-9b0d-70d9240f421f") {
            // Registers AboutBox as the handler for the host's About verb. It throws if it is
            // called before ocx is set.
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        public event _DGoldMineDDEEvents_OnGmDDEEventEventHandler OnGmDDEEvent;

        /// <include file='doc\AxGoldMineDDE.uex' path='docs/doc[@for="AxGoldMineDDE.GmDDEexit"]/*' />
        /// <devdoc>
        ///      Calls the ActiveX's GmDDEexit method.
        /// </devdoc>
        public virtual void GmDDEexit() {
            // ocx is null until the control's handle has been created and its interfaces attached,
            // and again if the cast failed.
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("GmDDEexit", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.GmDDEexit();
        }

        /// <include file='doc\AxGoldMineDDE.uex' path='docs/doc[@for="AxGoldMineDDE.ShowGMDialog"]/*' />
        /// <devdoc>
        ///      Calls the ActiveX's ShowGMDialog method.
        /// </devdoc>
        public virtual void ShowGMDialog(string strNumber) {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("ShowGMDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ShowGMDialog(strNumber);
        }

        /// <include file='doc\AxGoldMineDDE.uex' path='docs/doc[@for="AxGoldMineDDE.AboutBox"]/*' />
        /// <devdoc>
        ///      Calls the ActiveX's AboutBox method.
        /// </devdoc>
        public virtual void AboutBox() {
            if (ocx == null) {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }

        /// <summary>
        /// Runs only after AttachInterfaces has set ocx. If the cast failed, ocx is null, the
        /// connection throws, and the catch leaves the control with no events instead of failing to
        /// load.
        /// </summary>
        protected override void CreateSink() {
            // Create and hookup the event multicaster.  This is an object that
            // implements the contact's event dispinterface and it routes the
            // events to the various event delegates.
            //
            try {
                eventMulticaster = new AxGoldMineDDEEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(GOLDMINEDDELib._DGoldMineDDEEvents));
            }
            catch (Exception) {
            }
        }

        protected override void DetachSink() {
            // Detach the event sink.
            //
            try {
                // cookie stays null when CreateSink failed. The resulting exception is swallowed
                // here, so teardown carries on either way.
                cookie.Disconnect();
            }
            catch (Exception) {
            }
        }

        protected override void AttachInterfaces() {
            // Create a new instance of the ActiveX control and cast the
            // object as the matching type.
            //
            try {
                // Any failure in the cast is swallowed, leaving ocx null. Every public method then
                // throws InvalidActiveXStateException rather than a null reference.
                ocx = (GOLDMINEDDELib._DGoldMineDDE)GetOcx();
            }
            catch (Exception) {
            }
        }

        internal void RaiseOnOnGmDDEEvent(object sender, _DGoldMineDDEEvents_OnGmDDEEventEvent e) {
            // The field is read twice, so a handler removed on another thread between the test and
            // the call could cause a null reference. A local copy would avoid this.
            if (OnGmDDEEvent != null) OnGmDDEEvent(sender, e);
        }
    }
}
