/*
 * Receives the event interface's callback and relays each event string, wrapped in an event-args
 * object, to the owning AxGoldMineDDE instance, which raises it as sender.
 */
namespace AxGOLDMINEDDELib
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// No class interface is generated, so COM sees only the implemented event interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxGoldMineDDEEventMulticaster : GOLDMINEDDELib._DGoldMineDDEEvents
    {
        private AxGoldMineDDE parent;

        public AxGoldMineDDEEventMulticaster(AxGoldMineDDE parent)
        {
            this.parent = parent;
        }

        public virtual void OnGmDDEEvent(string strEvent)
        {
            _DGoldMineDDEEvents_OnGmDDEEventEvent e = new _DGoldMineDDEEvents_OnGmDDEEventEvent(strEvent);
            this.parent.RaiseOnOnGmDDEEvent(this.parent, e);
        }
    }
}
