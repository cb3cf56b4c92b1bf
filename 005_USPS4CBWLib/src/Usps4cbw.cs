// Parts of the USPS4CBWLib interop: the coclass interface Usps4cbw, the event interfaces, and the
// event provider's clean-up.
namespace USPS4CBWLib
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>The coclass interface: <c>new Usps4cbw()</c> creates the COM class Usps4cbwClass.</summary>
    [ComImport, Guid("296BDC39-B004-4D02-8797-9E8F5BCFFC9F"), CoClass(typeof(Usps4cbwClass))]
    public interface Usps4cbw : _DUsps4cbw, _DUsps4cbwEvents_Event
    {
    }

    /// <summary>The control's event interface (the connection point that the provider looks up); it raises no events.</summary>
    [ComImport, Guid("26B69A30-EEA7-4DD2-B939-2C31F1EA79B0"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DUsps4cbwEvents
    {
    }

    /// <summary>The managed view of the event interface, served by _DUsps4cbwEvents_EventProvider.</summary>
    [ComEventInterface(typeof(_DUsps4cbwEvents), typeof(_DUsps4cbwEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface _DUsps4cbwEvents_Event
    {
    }

    internal sealed partial class _DUsps4cbwEvents_EventProvider
    {
        /// <summary>Unadvises every sink that is still connected and releases the connection point.</summary>
        private void Finalize()
        {
            try
            {
                if (m_ConnectionPoint == null)
                    return;
                if (m_aEventSinkHelpers != null)
                {
                    foreach (_DUsps4cbwEvents_SinkHelper sinkHelper in m_aEventSinkHelpers)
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
