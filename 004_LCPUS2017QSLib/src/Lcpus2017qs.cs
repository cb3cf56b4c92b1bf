// Parts of the LCPUS2017QSLib interop: the coclass interface Lcpus2017qs and the managed event
// interface _DLcpus2017qsEvents_Event.
namespace LCPUS2017QSLib
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interface: <c>new Lcpus2017qs()</c> creates the COM class Lcpus2017qsClass.
    /// </summary>
    [ComImport, Guid("3AB92423-C1BA-4DFA-842B-F625E7892999"), CoClass(typeof(Lcpus2017qsClass))]
    public interface Lcpus2017qs : _DLcpus2017qs, _DLcpus2017qsEvents_Event
    {
    }

    /// <summary>
    /// The managed view of the event interface; _DLcpus2017qsEvents_EventProvider connects its
    /// CurrentStatus event to the component's connection point.
    /// </summary>
    [ComEventInterface(typeof(_DLcpus2017qsEvents), typeof(_DLcpus2017qsEvents_EventProvider)), TypeLibType((short)16), ComVisible(false)]
    public interface _DLcpus2017qsEvents_Event
    {
    }
}
