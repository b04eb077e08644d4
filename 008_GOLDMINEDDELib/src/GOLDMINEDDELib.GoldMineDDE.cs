using System.Runtime.InteropServices;

namespace GOLDMINEDDELib
{
    /// <summary>
    /// The control's coclass interface: its methods and its events together. New GoldMineDDE()
    /// creates a GoldMineDDEClass.
    /// </summary>
    [ComImport()]
    [Guid("9BB0C1F3-8FE0-43E7-9656-BF7434851F9F")]
    [CoClass(typeof(GoldMineDDEClass))]
    public interface GoldMineDDE : _DGoldMineDDE, _DGoldMineDDEEvents_Event
    {
    }

    /// <summary>
    /// The events of _DGoldMineDDEEvents as .NET events; the event provider connects each handler
    /// to the control's connection point.
    /// </summary>
    [ComEventInterface(typeof(_DGoldMineDDEEvents), typeof(_DGoldMineDDEEvents_EventProvider))]
    [TypeLibType((short)0x10)]
    [ComVisible(false)]
    public interface _DGoldMineDDEEvents_Event
    {
        event _DGoldMineDDEEvents_OnGmDDEEventEventHandler OnGmDDEEvent;
    }
}
