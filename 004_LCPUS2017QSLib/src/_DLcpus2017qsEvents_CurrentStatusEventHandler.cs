/*
 * A managed delegate whose signature matches CurrentStatus, so event handlers can attach to it.
 */
namespace LCPUS2017QSLib
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _DLcpus2017qsEvents_CurrentStatusEventHandler([MarshalAs(UnmanagedType.BStr), In] string title, double percent, int RPS, int RPos);
}
