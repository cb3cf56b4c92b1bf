/*
 * Wraps a COM control in a Windows Forms AxHost so callers can run doSort on an XML configuration
 * string and receive CurrentStatus progress events. AxHost calls AttachInterfaces to get the
 * control's interface and CreateSink to connect a multicaster to its event connection point. When
 * no interface was obtained, doSort builds an Lcpus2017qsCtrl object and advises a multicaster on
 * it instead. On either path, the multicaster packs each callback's four arguments into one event
 * object and passes it to the host, which raises CurrentStatus with itself as sender.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using LCPUS2017QSLib;

namespace AxLCPUS2017QSLib {
  [AxHost.ClsidAttribute("{3a8818fc-e4e2-411c-b180-2ac91d5eaeab}")]
  [DesignTimeVisibleAttribute(true)]
  [DefaultEventAttribute("CurrentStatus")]
  public class AxLcpus2017qs : AxHost {
    private _DLcpus2017qs ocx;
    private AxLcpus2017qsEventMulticaster eventMulticaster;
    private AxHost.ConnectionPointCookie cookie;

    private _DLcpus2017qsEvents_CurrentStatusEventHandler onCurrentStatusEvent;
    public event _DLcpus2017qsEvents_CurrentStatusEventHandler CurrentStatus {
      add { onCurrentStatusEvent += value; }
      remove { onCurrentStatusEvent -= value; }
    }

    public AxLcpus2017qs()
      : base("3a8818fc-e4e2-411c-b180-2ac91d5eaeab") {
    }

    public virtual string doSort(string xmlConfig) {
      // AttachInterfaces leaves ocx null when GetOcx throws, so the first call falls back to
      // AttachStandIn. Later calls reuse the object set there.
      if(ocx == null) {
        AttachStandIn();
      }
      if(ocx == null) {
        throw new AxHost.InvalidActiveXStateException("doSort", AxHost.ActiveXInvokeKind.MethodInvoke);
      }

      string result = ocx.doSort(xmlConfig);
      return result;
    }
    protected override void CreateSink() {
      try {
        eventMulticaster = new AxLcpus2017qsEventMulticaster(this);
        // The cookie ties the multicaster to the control's _DLcpus2017qsEvents connection point
        // and is kept so DetachSink can disconnect it.
        cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(_DLcpus2017qsEvents));
      }
      catch(Exception) {
      }
    }

    protected override void DetachSink() {
      try {
        // cookie is still null when CreateSink failed or when ocx came from AttachStandIn. The
        // catch absorbs the exception this raises.
        cookie.Disconnect();
      }
      catch(Exception) {
      }
    }

    protected override void AttachInterfaces() {
      try {
        ocx = (_DLcpus2017qs)GetOcx();
      }
      catch(Exception) {
      }
    }

    /// <summary>
    /// Where no ActiveX control can be created (no COM here), the stand-in of the control
    /// (stubs/LCPUS2017Q) takes its place, its status events routed through the multicaster.
    /// </summary>
    private void AttachStandIn() {
      LCPUS2017QS.Lcpus2017qsCtrl standIn = new LCPUS2017QS.Lcpus2017qsCtrl();
      eventMulticaster = new AxLcpus2017qsEventMulticaster(this);
      // The multicaster goes to the object through Advise rather than a connection point cookie,
      // so cookie stays null on this path.
      standIn.Advise(eventMulticaster);
      ocx = standIn;
    }

    internal void RaiseOnCurrentStatus(object sender, _DLcpus2017qsEvents_CurrentStatusEvent e) {
      // With no subscribers the delegate is null and the status update is dropped.
      if(onCurrentStatusEvent != null) onCurrentStatusEvent(sender, e);
    }
  }

  public class _DLcpus2017qsEvents_CurrentStatusEvent {
    public string title;
    public double percent;
    public int rPS;
    public int rPos;
    public _DLcpus2017qsEvents_CurrentStatusEvent(string title, double percent, int rPS, int rPos) {
      this.title = title;
      this.percent = percent;
      this.rPS = rPS;
      this.rPos = rPos;
    }
  }
  [ClassInterfaceAttribute(ClassInterfaceType.None)]
  public class AxLcpus2017qsEventMulticaster : _DLcpus2017qsEvents {
    private AxLcpus2017qs parent;

    public AxLcpus2017qsEventMulticaster(AxLcpus2017qs parent) {
      this.parent = parent;
    }

    public virtual void CurrentStatus(string title, double percent, int rPS, int rPos) {
      _DLcpus2017qsEvents_CurrentStatusEvent e = new _DLcpus2017qsEvents_CurrentStatusEvent(title, percent, rPS, rPos);
      // The host, not the multicaster, is the sender. For example, a callback with percent 50.0
      // reaches subscribers as e.percent == 50.0 with sender set to the AxLcpus2017qs instance.
      parent.RaiseOnCurrentStatus(parent, e);
    }
  }

  public delegate void _DLcpus2017qsEvents_CurrentStatusEventHandler(object sender, _DLcpus2017qsEvents_CurrentStatusEvent e);
}
