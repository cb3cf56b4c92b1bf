/*
 * A sink object that receives CurrentStatus calls from the COM object and forwards them to the one
 * delegate it stores.
 */
namespace LCPUS2017QSLib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _DLcpus2017qsEvents_SinkHelper : _DLcpus2017qsEvents
    {
        public _DLcpus2017qsEvents_CurrentStatusEventHandler m_CurrentStatusDelegate;
        public int m_dwCookie;

        public void CurrentStatus(string title, double percent, int RPS, int RPos)
        {
            // If no handler is attached, the callback is dropped instead of throwing
            // NullReferenceException.
            if (this.m_CurrentStatusDelegate != null)
            {
                this.m_CurrentStatusDelegate(title, percent, RPS, RPos);
            }
        }

        /// <summary>
        /// Being internal, only code in this assembly can create a sink. It starts with no handler
        /// attached.
        /// </summary>
        internal _DLcpus2017qsEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_CurrentStatusDelegate = null;
        }
    }
}
