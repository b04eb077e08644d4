/*
 * Declares a dispatch-only COM event interface with one parameterless notification, MessageArrive.
 */
namespace SCALLLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("6262936C-BBBC-480A-86E8-3CE940AFA8B1")]
    [TypeLibType(4096)]
    [InterfaceType(2)]
    public interface _DSCallEvents
    {
        /// <summary>
        /// Callers reach this method through IDispatch using dispatch id 1.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [PreserveSig()]
        void MessageArrive();
    }
}
