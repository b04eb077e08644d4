/*
 * Connects a COM object's outgoing event interface to .NET delegates. The constructor stores the
 * object as a connection point container, and the first add_ call looks up one connection point by
 * a fixed interface id. Each add_ call advises a new sink helper holding one delegate and records
 * its cookie in a shared list, and each remove_ call unadvises the first helper whose delegate of
 * that kind equals the argument. When the last helper is removed, or on Dispose, the connection
 * point is released and both fields are nulled, so a later add_ repeats the lookup. Every add_,
 * remove_ and Dispose call locks on the instance.
 */
namespace SCP_WBDLib
{
    internal sealed partial class _DSCP_WBDEvents_EventProvider : _DSCP_WBDEvents_Event, System.IDisposable
    {
        /// <summary>
        /// Set once by the constructor and kept for the provider's lifetime, so Init can repeat the
        /// lookup after the connection point has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per successful add_ call, in subscription order; it is null until
        /// Init runs, and null again after the last helper is removed or Dispose runs.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not yet looked up or already released; the add_ methods test this field, not
        /// the list, to decide whether Init must run.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Called only from the add_ methods while the lock is held; it looks up the connection
        /// point for the fixed id below and starts a fresh, empty helper list.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pPoint = null;
            System.Guid tmp = new System.Guid(new byte[] { 0xAB, 0x57, 0x6A, 0x9D, 0xE6, 0xA1, 0xE6, 0x40, 0xBF, 0x9B, 0x0B, 0x87, 0x93, 0xC6, 0x9E, 0xB7 });
            // A failing HRESULT surfaces here as an exception, which leaves m_ConnectionPoint null
            // so the next add_ call tries the lookup again.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pPoint);
            m_ConnectionPoint = pPoint;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Each call advises a brand-new helper, so adding the same delegate twice creates two
        /// helpers with two cookies, and each needs its own remove_ call.
        /// </summary>
        public void add_ReadyStateChange(_DSCP_WBDEvents_ReadyStateChangeEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _DSCP_WBDEvents_SinkHelper helper = new _DSCP_WBDEvents_SinkHelper();
                int cookie = 0;
                // Advise registers the helper with the COM object and returns the cookie that
                // Unadvise needs later; if Advise throws, the helper never reaches the list.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ReadyStateChangeDelegate = value;
                // The helper's other delegate fields stay null, so it only matches remove_ calls
                // for this event kind.
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Performs a linear search for the first helper whose ReadyStateChange delegate equals the
        /// argument; an unknown delegate or a null list leaves everything unchanged and raises no
        /// error.
        /// </summary>
        public void remove_ReadyStateChange(_DSCP_WBDEvents_ReadyStateChangeEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // cnt is taken before removal, so it counts every helper of every event kind,
                    // including the one about to be removed.
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (index < cnt)
                    {
                        do
                        {
                            _DSCP_WBDEvents_SinkHelper helper = (_DSCP_WBDEvents_SinkHelper)m_aEventSinkHelpers[index];
                            // Delegate Equals compares target and method, so a new delegate built
                            // from the same method on the same object still matches.
                            if (helper.m_ReadyStateChangeDelegate != null && helper.m_ReadyStateChangeDelegate.Equals(value))
                            {
                                // Shifting the later entries down is harmless because the loop
                                // exits at the break below right after this removal.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // cnt <= 1 means the list held only this helper: with cnt 1,
                                // removal leaves 0, so the connection point is released, both
                                // fields reset, and the next add_ runs Init again.
                                if (cnt <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index += 1;
                        }
                        while (index < cnt);
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Follows the same advise sequence as add_ReadyStateChange but stores the handler in the
        /// helper's DataReceive slot.
        /// </summary>
        public void add_DataReceive(_DSCP_WBDEvents_DataReceiveEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _DSCP_WBDEvents_SinkHelper helper = new _DSCP_WBDEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DataReceiveDelegate = value;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Mirrors remove_ReadyStateChange but matches on the DataReceive slot; because cnt counts
        /// helpers of all kinds, the connection point stays open while any other subscription
        /// remains.
        /// </summary>
        public void remove_DataReceive(_DSCP_WBDEvents_DataReceiveEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (index < cnt)
                    {
                        do
                        {
                            _DSCP_WBDEvents_SinkHelper helper = (_DSCP_WBDEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (helper.m_DataReceiveDelegate != null && helper.m_DataReceiveDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (cnt <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index += 1;
                        }
                        while (index < cnt);
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Follows the same advise sequence as add_ReadyStateChange but stores the handler in the
        /// helper's DisConnectServer slot.
        /// </summary>
        public void add_DisConnectServer(_DSCP_WBDEvents_DisConnectServerEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _DSCP_WBDEvents_SinkHelper helper = new _DSCP_WBDEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DisConnectServerDelegate = value;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Mirrors remove_ReadyStateChange but matches only on the DisConnectServer slot, with the
        /// same release rule once the list held a single helper.
        /// </summary>
        public void remove_DisConnectServer(_DSCP_WBDEvents_DisConnectServerEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (index < cnt)
                    {
                        do
                        {
                            _DSCP_WBDEvents_SinkHelper helper = (_DSCP_WBDEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (helper.m_DisConnectServerDelegate != null && helper.m_DisConnectServerDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (cnt <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index += 1;
                        }
                        while (index < cnt);
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Follows the same advise sequence as add_ReadyStateChange but stores the handler in the
        /// helper's ServerMessage slot.
        /// </summary>
        public void add_ServerMessage(_DSCP_WBDEvents_ServerMessageEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                _DSCP_WBDEvents_SinkHelper helper = new _DSCP_WBDEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ServerMessageDelegate = value;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Mirrors remove_ReadyStateChange but matches only on the ServerMessage slot, with the
        /// same release rule once the list held a single helper.
        /// </summary>
        public void remove_ServerMessage(_DSCP_WBDEvents_ServerMessageEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (index < cnt)
                    {
                        do
                        {
                            _DSCP_WBDEvents_SinkHelper helper = (_DSCP_WBDEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (helper.m_ServerMessageDelegate != null && helper.m_ServerMessageDelegate.Equals(value))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (cnt <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index += 1;
                        }
                        while (index < cnt);
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// The cast throws InvalidCastException if container does not implement
        /// IConnectionPointContainer; no COM call is made until the first add_ call.
        /// </summary>
        public _DSCP_WBDEvents_EventProvider(object container)
        {
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }
        /// <summary>
        /// Unadvises every remaining helper by its cookie, then releases the connection point; a
        /// second call, or a call with no subscriptions, finds m_ConnectionPoint null and skips
        /// that work.
        /// </summary>
        public void Dispose()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint != null)
                {
                    // Covers helpers of all event kinds in subscription order, using the cookie
                    // each one received from Advise.
                    foreach (_DSCP_WBDEvents_SinkHelper helper in m_aEventSinkHelpers)
                    {
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
            // Runs outside the lock after cleanup and tells the runtime not to run a finalizer for
            // this instance.
            System.GC.SuppressFinalize(this);
        }
    }
}
