/*
 * Connects a COM event source to .NET delegates. The constructor keeps the object as a connection
 * point container, and the first CurrentStatus subscription finds the connection point and starts
 * a list of sink helpers. Each added handler gets its own sink helper, advised on that connection
 * point and tracked by the cookie Advise returns. Removing a handler unadvises the first matching
 * helper, and removing the last one releases the connection point, so a later add starts over
 * through Init. Both accessors are synchronized on the instance, so adds and removes run one at a
 * time.
 */
namespace LCPUS2017QSLib
{
    internal sealed partial class _DLcpus2017qsEvents_EventProvider : _DLcpus2017qsEvents_Event, System.IDisposable
    {
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Runs lazily from the first add, so the container set in the constructor is used here;
        /// the interface id chosen decides which connection point the sinks attach to.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
            System.Guid iid = new System.Guid(new byte[] { 140, 96, 179, 36, 84, 237, 167, 68, 179, 127, 78, 15, 3, 128, 175, 112 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref iid, out pConnectionPoint);
            this.m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint)pConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public event _DLcpus2017qsEvents_CurrentStatusEventHandler CurrentStatus
        {
            [System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add
            {
                _DLcpus2017qsEvents_SinkHelper sinkHelper;
                int cookie;
                if (this.m_ConnectionPoint == null)
                    this.Init();
                // The cookie starts at zero and is replaced by the one Advise returns, which
                // remove later needs to unadvise this helper.
                sinkHelper = new _DLcpus2017qsEvents_SinkHelper
                {
                    m_dwCookie = 0
                };
                this.m_ConnectionPoint.Advise((object)sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_CurrentStatusDelegate = value;
                this.m_aEventSinkHelpers.Add((object)sinkHelper);
            }
            [System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove
            {
                int index;
                int count;
                _DLcpus2017qsEvents_SinkHelper sinkHelper;
                // A null list means no add has run yet or the last handler was already removed, so
                // there is nothing to unadvise.
                if (this.m_aEventSinkHelpers == null)
                    return;
                index = 0;
                count = this.m_aEventSinkHelpers.Count;
                while (index < count)
                {
                    sinkHelper = (_DLcpus2017qsEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                    // Only the first helper whose delegate equals the given one is removed, so a
                    // handler added twice needs two removes.
                    if (sinkHelper.m_CurrentStatusDelegate != null && sinkHelper.m_CurrentStatusDelegate.Equals((object)value))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // count is read before RemoveAt, so 1 means the list just became empty;
                        // with two handlers, count was 2 and the connection point stays open.
                        if (count == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject((object)this.m_ConnectionPoint);
                            this.m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint)null;
                            this.m_aEventSinkHelpers = (System.Collections.ArrayList)null;
                            break;
                        }
                        break;
                    }
                    else
                        ++index;
                }
            }
        }

        public _DLcpus2017qsEvents_EventProvider(object container)
          : base()
        {
            // The cast throws if the object lacks IConnectionPointContainer, so a wrong container
            // fails here rather than at the first subscription.
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        partial void ReleaseEventSinks();

        /// <summary>
        /// Hands sink cleanup to ReleaseEventSinks, then suppresses finalization for this instance.
        /// </summary>
        public void Dispose()
        {
            this.ReleaseEventSinks();
            System.GC.SuppressFinalize((object)this);
        }
    }
}
