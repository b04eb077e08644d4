/*
 * Declares .NET bindings for a COM control reached through dispatch interfaces: a class exposing
 * three methods and one event, the interfaces it implements, and a delegate for the event. The
 * sink helper implements the event interface and forwards each incoming event string to a managed
 * delegate, holding a cookie for its connection.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

namespace GOLDMINEDDELib
{
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _DGoldMineDDEEvents_SinkHelper : GOLDMINEDDELib._DGoldMineDDEEvents
    {
        /// <summary>
        /// Stays null until a handler is assigned; while null, incoming events are dropped.
        /// </summary>
        public GOLDMINEDDELib._DGoldMineDDEEvents_OnGmDDEEventEventHandler m_OnGmDDEEventDelegate;

        /// <summary>
        /// Connection cookie for this sink; zero until a connection is recorded.
        /// </summary>
        public int m_dwCookie;

        public void OnGmDDEEvent(string a)
        {
            // Skips the call when no handler is attached, so an early event raises no
            // NullReferenceException.
            if (m_OnGmDDEEventDelegate != null)
            {
                m_OnGmDDEEventDelegate(a);
            }
        }

        /// <summary>
        /// Internal, so only this assembly can create sinks.
        /// </summary>
        internal _DGoldMineDDEEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnGmDDEEventDelegate = null;
        }
    }

    /// <summary>
    /// The source interface list names only the events interface, with null characters ending the
    /// entry and the list.
    /// </summary>
    [ComImport()]
    [Guid("744547A4-E75B-494B-9B0D-70D9240F421F")]
    [TypeLibType((short)0x22)]
    [ClassInterface((short)0x0)]
    [ComSourceInterfaces("GOLDMINEDDELib._DGoldMineDDEEvents\0\0")]
    public class GoldMineDDEClass : _DGoldMineDDE, GoldMineDDE, _DGoldMineDDEEvents_Event
    {
        public virtual extern event _DGoldMineDDEEvents_OnGmDDEEventEventHandler OnGmDDEEvent;

        // Methods:
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void GmDDEexit();

        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ShowGMDialog([MarshalAs(UnmanagedType.BStr)] string strNumber);

        /// <summary>
        /// DispId -552 is the standard dispatch ID for an About box.
        /// </summary>
        [DispId(-552)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
    }

    /// <summary>
    /// InterfaceType 2 is InterfaceIsIDispatch, so calls are dispatched by DispId.
    /// </summary>
    [Guid("9BB0C1F3-8FE0-43E7-9656-BF7434851F9F")]
    [ComImport()]
    [TypeLibType((short)0x1010)]
    [InterfaceType((short)0x2)]
    public interface _DGoldMineDDE
    {
        // Methods:
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GmDDEexit();

        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ShowGMDialog([MarshalAs(UnmanagedType.BStr)] string strNumber);

        [DispId(-552)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AboutBox();
    }

    [Guid("EA936767-CAB7-466F-8B4C-B59C1FF5C8AB")]
    [ComImport()]
    [InterfaceType((short)0x2)]
    [TypeLibType((short)0x1000)]
    public interface _DGoldMineDDEEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void OnGmDDEEvent([MarshalAs(UnmanagedType.BStr)] string strEvent);
    }

    /// <summary>
    /// BStr marshalling matches the string parameter of the event interface method.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DGoldMineDDEEvents_OnGmDDEEventEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strEvent);
}
