/*
 * Declares the parameterless handler type for MessageArrive events, hidden from COM.
 */
namespace SCALLLib
{
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DSCallEvents_MessageArriveEventHandler();
}
