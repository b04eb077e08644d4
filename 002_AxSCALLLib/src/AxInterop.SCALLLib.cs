/*
 * Receives the MessageArrive callback of the SCALLLib event interface and forwards it to the
 * owning AxSCall as a managed event with empty EventArgs.
 */
namespace AxSCALLLib {
    
    
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxSCallEventMulticaster : SCALLLib._DSCallEvents {
        
        private AxSCall parent;
        
        public AxSCallEventMulticaster(AxSCall parent) {
            this.parent = parent;
        }
        
        public virtual void MessageArrive() {
            System.EventArgs e = new System.EventArgs();
            // The parent, not this multicaster, is passed as the event sender.
            this.parent.RaiseOnMessageArrive(this.parent, e);
        }
    }
}
