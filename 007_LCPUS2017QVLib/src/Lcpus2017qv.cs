// Parts of the LCPUS2017QVLib interop: the coclass interface Lcpus2017qv, the managed event
// interface, and the event provider's clean-up.
namespace LCPUS2017QVLib
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>The coclass interface: <c>new Lcpus2017qv()</c> creates the COM class Lcpus2017qvClass.</summary>
    [ComImport, Guid("B1437265-CF2C-4217-A756-AC3A9309ADA3"), CoClass(typeof(Lcpus2017qvClass))]
    public interface Lcpus2017qv : _DLcpus2017qv, _DLcpus2017qvEvents_Event
    {
    }

    /// <summary>
    /// The managed view of the event interface; _DLcpus2017qvEvents_EventProvider connects handlers
    /// (add_CurrentStatus / remove_CurrentStatus) to the component's connection point.
    /// </summary>
    [ComEventInterface(typeof(_DLcpus2017qvEvents), typeof(_DLcpus2017qvEvents_EventProvider)), TypeLibType((short)16), ComVisible(false)]
    public interface _DLcpus2017qvEvents_Event
    {
    }

    internal sealed partial class _DLcpus2017qvEvents_EventProvider
    {
        /// <summary>Unadvises every sink that is still connected and releases the connection point.</summary>
        private void Finalize()
        {
            lock (this)
            {
                try
                {
                    if (m_ConnectionPoint == null)
                        return;
                    if (m_aEventSinkHelpers != null)
                    {
                        foreach (_DLcpus2017qvEvents_SinkHelper sinkHelper in m_aEventSinkHelpers)
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        m_aEventSinkHelpers = null;
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                }
                catch (Exception)
                {
                }
            }
        }
    }
}
