/*
 * Exposes a COM connection point as a .NET event. Each handler that is added gets its own sink
 * helper, which is advised on the source's connection point, and removing that handler unadvises
 * only its sink. The connection point is looked up on the first add and released when the last
 * sink is removed or on Dispose. A later add then looks it up again. All entry points lock on the
 * instance, so the helper list and the connection point change together.
 */
using System.Runtime.InteropServices;
using System.Collections;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;
using System;
using GOLDMINEDDELib;

namespace GOLDMINEDDELib
{
    internal sealed class _DGoldMineDDEEvents_EventProvider : _DGoldMineDDEEvents_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;

        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint tmpConnectionPoint = null;
            // The interface ID is built from raw bytes and passed by ref to FindConnectionPoint,
            // which returns the connection point for that event interface.
            Guid tmpIID = new Guid(new byte[] {
                0x67, 0x67, 0x93, 0xea, 0xb7, 0xca, 0x6f, 0x46, 
                0x8b, 0x4c, 0xb5, 0x9c, 0x1f, 0xf5, 0xc8, 0xab
            });

            m_ConnectionPointContainer.FindConnectionPoint(
                ref tmpIID,
                out tmpConnectionPoint);

            m_ConnectionPoint = tmpConnectionPoint;
            // A new list is created on each Init because removing the last sink and Dispose both
            // set the list to null.
            m_aEventSinkHelpers = new ArrayList();
        }

        public void add_OnGmDDEEvent(_DGoldMineDDEEvents_OnGmDDEEventEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                _DGoldMineDDEEvents_SinkHelper helper =
                    new _DGoldMineDDEEvents_SinkHelper();
                int dwCookie = 0;

                // Advise returns a cookie that identifies this sink. It is kept on the helper
                // because Unadvise needs it later.
                m_ConnectionPoint.Advise(helper, out dwCookie);
                helper.m_dwCookie = dwCookie;
                helper.m_OnGmDDEEventDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_OnGmDDEEvent(_DGoldMineDDEEvents_OnGmDDEEventEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < cnt; index++)
                    {
                        _DGoldMineDDEEvents_SinkHelper helper =
                            (_DGoldMineDDEEvents_SinkHelper)m_aEventSinkHelpers[index];

                        // Handlers are matched by delegate equality, and the loop breaks after the
                        // first match, so a handler added twice must be removed twice.
                        if (helper.m_OnGmDDEEventDelegate != null &&
                            helper.m_OnGmDDEEventDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            // cnt was read before RemoveAt, so 1 means the list is now empty. With
                            // two handlers, removing one sees cnt 2 and keeps the connection
                            // point.
                            if (cnt == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        event _DGoldMineDDEEvents_OnGmDDEEventEventHandler _DGoldMineDDEEvents_Event.OnGmDDEEvent
        {
            add { add_OnGmDDEEvent(value); }
            remove { remove_OnGmDDEEvent(value); }
        }

        public _DGoldMineDDEEvents_EventProvider(Object objSource)
        {
            // The cast throws if the source lacks IConnectionPointContainer. The lookup itself is
            // deferred until the first add.
            m_ConnectionPointContainer = (IConnectionPointContainer)objSource;
        }

        public void Dispose()
        {
            Monitor.Enter(this);
            try
            {
                // A null connection point means it was never looked up or was already released, so
                // a repeated Dispose does nothing.
                if (m_ConnectionPoint != null)
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        int cnt = m_aEventSinkHelpers.Count;
                        for (int index = 0; index < cnt; index++)
                        {
                            _DGoldMineDDEEvents_SinkHelper helper =
                                (_DGoldMineDDEEvents_SinkHelper)m_aEventSinkHelpers[index];
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                        }
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            GC.SuppressFinalize(this);
        }
    }
}
