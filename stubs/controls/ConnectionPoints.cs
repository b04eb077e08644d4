// Stand-in for the COM connection points an ActiveX control raises its events through: the base of
// the control stand-ins in this folder. A host connects a sink for an event interface
// (IConnectionPointContainer.FindConnectionPoint, then IConnectionPoint.Advise); the control calls
// each connected sink with Sinks<T>(), on the thread that made it (Post).
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace ControlStandIns
{
    public abstract class ConnectionPoints : IConnectionPointContainer
    {
        private readonly Dictionary<Guid, ConnectionPoint> points = new Dictionary<Guid, ConnectionPoint>();

        /// <summary>The SynchronizationContext of the thread that made the control; null where there was none.</summary>
        protected readonly SynchronizationContext Context = SynchronizationContext.Current;

        /// <param name="eventInterfaces">The event interfaces the control raises.</param>
        protected ConnectionPoints(params Type[] eventInterfaces)
        {
            foreach (Type type in eventInterfaces)
            {
                points[type.GUID] = new ConnectionPoint(this, type.GUID);
            }
        }

        /// <summary>The sinks connected for event interface T, in the order they were connected.</summary>
        protected IEnumerable<T> Sinks<T>()
        {
            ConnectionPoint point;
            if (!points.TryGetValue(typeof(T).GUID, out point))
            {
                yield break;
            }
            foreach (object sink in new List<object>(point.Sinks.Values))
            {
                if (sink is T)
                {
                    yield return (T)sink;
                }
            }
        }

        /// <summary>Runs the action on the control's thread once the current request has returned (at once, under a lock, with no context).</summary>
        protected void Post(Action action)
        {
            if (Context != null)
            {
                Context.Post(_ => action(), null);
            }
            else
            {
                lock (this)
                {
                    action();
                }
            }
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            ConnectionPoint point;
            points.TryGetValue(riid, out point);
            ppCP = point;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            throw new NotSupportedException();
        }

        private sealed class ConnectionPoint : IConnectionPoint
        {
            private readonly IConnectionPointContainer container;
            private readonly Guid iid;
            private int nextCookie;
            internal readonly SortedDictionary<int, object> Sinks = new SortedDictionary<int, object>();

            internal ConnectionPoint(IConnectionPointContainer container, Guid iid)
            {
                this.container = container;
                this.iid = iid;
            }

            public void GetConnectionInterface(out Guid pIID)
            {
                pIID = iid;
            }

            public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
            {
                ppCPC = container;
            }

            public void Advise(object pUnkSink, out int pdwCookie)
            {
                pdwCookie = ++nextCookie;
                Sinks[pdwCookie] = pUnkSink;
            }

            public void Unadvise(int dwCookie)
            {
                Sinks.Remove(dwCookie);
            }

            public void EnumConnections(out IEnumConnections ppEnum)
            {
                throw new NotSupportedException();
            }
        }
    }
}
