/*
 * Wraps an ActiveX control in a Windows Forms AxHost and exposes its doSortVerify method and its
 * CurrentStatus event. AxHost calls AttachInterfaces to cast the created control to _DLcpus2017qv
 * and CreateSink to connect its event interface. If ocx is still null when doSortVerify runs, a
 * managed Lcpus2017qvCtrl is plugged in and advised directly. Either way, status callbacks reach
 * AxLcpus2017qvEventMulticaster, which packs the four arguments into a
 * _DLcpus2017qvEvents_CurrentStatusEvent and passes it to RaiseOnCurrentStatus, which fires
 * CurrentStatus with the host as sender.
 */
using System;

using Microsoft.Win32;

using System.Runtime.InteropServices;

using System.ComponentModel;


using System.Windows.Forms;

namespace AxLCPUS2017QVLib
{
    [DesignTimeVisibleAttribute(true)]
    [ClsidAttribute("{32a3c49e-f8dc-4a86-9a3c-83d8dbd10f88}")]
    [DefaultEventAttribute("CurrentStatus")]
    public  class AxLcpus2017qv : AxHost
    {
        /// <summary>
        /// Null until AttachInterfaces succeeds or doSortVerify assigns the managed control;
        /// doSortVerify calls through it.
        /// </summary>
        private LCPUS2017QVLib._DLcpus2017qv ocx;
        private AxLcpus2017qvEventMulticaster eventMulticaster;
        /// <summary>
        /// Holds the connection to the control's event interface so that DetachSink can disconnect
        /// it.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Backing delegate for CurrentStatus, changed only by the compare-exchange loops below.
        /// </summary>
        event _DLcpus2017qvEvents_CurrentStatusEventHandler CurrentStatusEvent;
        
        public AxLcpus2017qv() :
                base("32a3c49e-f8dc-4a86-9a3c-83d8dbd10f88")
        {
        }
        
        public event _DLcpus2017qvEvents_CurrentStatusEventHandler CurrentStatus
        {
            add
            {
                _DLcpus2017qvEvents_CurrentStatusEventHandler tmp;
                _DLcpus2017qvEvents_CurrentStatusEventHandler tmp2 = CurrentStatusEvent;
                // Lock-free update: builds the combined delegate from a snapshot and publishes it
                // only if the field still holds that snapshot. Otherwise CompareExchange returns
                // the newer value and the loop retries with it.
                do
                {
                    tmp = tmp2;
                    _DLcpus2017qvEvents_CurrentStatusEventHandler tmp3 = (tmp + value);
                    tmp2 = System.Threading.Interlocked.CompareExchange(ref CurrentStatusEvent, tmp3, tmp);
                }
                while ((tmp2 != tmp));
            }
            remove
            {
                _DLcpus2017qvEvents_CurrentStatusEventHandler tmp;
                _DLcpus2017qvEvents_CurrentStatusEventHandler tmp2 = CurrentStatusEvent;
                do
                {
                    tmp = tmp2;
                    // Removing a handler that is not subscribed leaves the delegate unchanged, and
                    // removing the last handler leaves null.
                    _DLcpus2017qvEvents_CurrentStatusEventHandler tmp3 = (tmp - value);
                    tmp2 = System.Threading.Interlocked.CompareExchange(ref CurrentStatusEvent, tmp3, tmp);
                }
                while ((tmp2 != tmp));
            }
        }
        
        virtual public string doSortVerify(string xmlConfig)
        {
            if ((this.ocx == null))
            {
                this.AttachStandIn();
            }
            // A null control raises InvalidActiveXStateException naming this method instead of a
            // NullReferenceException.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("doSortVerify", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string retVal =  this.ocx.doSortVerify(xmlConfig);
            return retVal;
        }
        
        protected override void CreateSink()
        {
            try
            {
                this.eventMulticaster = new AxLcpus2017qvEventMulticaster(this);
                // Subscribes the multicaster to the control's _DLcpus2017qvEvents. Exceptions are
                // swallowed, which leaves cookie unset and no events delivered through it.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(LCPUS2017QVLib._DLcpus2017qvEvents));
            }
            catch (System.Exception)
            {
            }
        }
        
        protected override void DetachSink()
        {
            try
            {
                this.cookie.Disconnect();
            }
            catch (System.Exception)
            {
            }
        }
        
        protected override void AttachInterfaces()
        {
            try
            {
                // If GetOcx's result does not cast, the exception is swallowed and ocx stays null,
                // so doSortVerify later falls back to the managed control.
                this.ocx = ((LCPUS2017QVLib._DLcpus2017qv)(this.GetOcx()));
            }
            catch (System.Exception)
            {
            }
        }
        
        /// <summary>
        /// Where no ActiveX control can be created (no COM here), the stand-in of the control
        /// (stubs/LCPUS2017Q) takes its place, its status events routed through the multicaster.
        /// </summary>
        private void AttachStandIn()
        {
            LCPUS2017QV.Lcpus2017qvCtrl standIn = new LCPUS2017QV.Lcpus2017qvCtrl();
            // A new multicaster bound to this host, so the managed control's callbacks raise this
            // host's CurrentStatus.
            this.eventMulticaster = new AxLcpus2017qvEventMulticaster(this);
            standIn.Advise(this.eventMulticaster);
            this.ocx = standIn;
        }

        internal void RaiseOnCurrentStatus(object sender, _DLcpus2017qvEvents_CurrentStatusEvent e)
        {
            // With no subscribers, raising is a no-op.
            if ((this.CurrentStatusEvent != null))
            {
                this.CurrentStatusEvent(sender, e);
            }
        }
    }
   
    
    public class _DLcpus2017qvEvents_CurrentStatusEvent
    {
        
        public string title;
        
        public double percent;
        
        /// <summary>
        /// Filled from the multicaster's rPS argument.
        /// </summary>
        public int RatePerSecond;
        
        public int rPos;
        
        public _DLcpus2017qvEvents_CurrentStatusEvent(string title, double percent, int rPS, int rPos)
        {
            this.title = title;
            this.percent = percent;
            this.RatePerSecond = rPS;
            this.rPos = rPos;
        }
    }
    
    /// <summary>
    /// With ClassInterfaceType.None, COM sees only the implemented _DLcpus2017qvEvents interface,
    /// which is the one the connection point is advised with.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxLcpus2017qvEventMulticaster : LCPUS2017QVLib._DLcpus2017qvEvents
    {
        
        private AxLcpus2017qv parent;
        
        public AxLcpus2017qvEventMulticaster(AxLcpus2017qv parent)
        {
            this.parent = parent;
        }
        
        virtual public void CurrentStatus(string title, double percent, int rPS, int rPos)
        {
            _DLcpus2017qvEvents_CurrentStatusEvent e = new _DLcpus2017qvEvents_CurrentStatusEvent(title, percent, rPS, rPos);
            // The host, not the multicaster or the control, is passed as the sender.
            this.parent.RaiseOnCurrentStatus(this.parent, e);
        }
    }
    
    public delegate void _DLcpus2017qvEvents_CurrentStatusEventHandler(object sender, _DLcpus2017qvEvents_CurrentStatusEvent e);
}
