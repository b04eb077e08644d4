// Stand-in for the GoldMineDDE ActiveX control (CRM bridge, CLSID 744547A4-...), which the agent
// desktop hosts through AxGoldMineDDE to hand a caller's number to the CRM. GoldMine itself is not
// here: ShowGMDialog answers at once with OnGmDDEEvent carrying the number it was given.
using System.Runtime.InteropServices;
using GOLDMINEDDELib;

namespace ControlStandIns
{
    [Guid("744547A4-E75B-494B-9B0D-70D9240F421F")]
    [ClassInterface(ClassInterfaceType.None)]
    public class GoldMineDDE : ConnectionPoints, _DGoldMineDDE
    {
        public GoldMineDDE() : base(typeof(_DGoldMineDDEEvents))
        {
        }

        public virtual void GmDDEexit()
        {
        }

        public virtual void ShowGMDialog(string strNumber)
        {
            OnGmDDEEvent(strNumber);
        }

        public virtual void AboutBox()
        {
        }

        protected void OnGmDDEEvent(string strEvent)
        {
            foreach (_DGoldMineDDEEvents sink in Sinks<_DGoldMineDDEEvents>())
            {
                sink.OnGmDDEEvent(strEvent);
            }
        }
    }
}
