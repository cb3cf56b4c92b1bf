/*
 * Declares managed COM types for a control with one dispatch method, doSortVerify, which passes an
 * XML configuration string and returns a string, both marshalled as BSTRs. The control also raises
 * a CurrentStatus event through a dispatch source interface. The sink helper implements that
 * interface and passes each callback on to the delegate it holds.
 */
namespace LCPUS2017QVLib
{
 using System;
 using System.Runtime.CompilerServices;
 using System.Runtime.InteropServices;
 
 
 [ComImport()]
 [Guid("32A3C49E-F8DC-4A86-9A3C-83D8DBD10F88")]
 [ClassInterface(ClassInterfaceType.None)]
 [TypeLibType(((short)(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)))]
 [ComSourceInterfaces("LCPUS2017QVLib._DLcpus2017qvEvents\0\0")]
 public class Lcpus2017qvClass : _DLcpus2017qv, Lcpus2017qv, _DLcpus2017qvEvents_Event
 {
  
  /// <summary>
  /// Because the method is extern and InternalCall on a ComImport class, it has no managed body,
  /// and the runtime sends each call to dispatch member 1 of the COM object.
  /// </summary>
  [DispId(1)]
  [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
  [return: MarshalAs(UnmanagedType.BStr)]
  public virtual extern System.String doSortVerify([MarshalAs(UnmanagedType.BStr)] string xmlConfig);
 }
 
 [ComImport()]
 [Guid("B1437265-CF2C-4217-A756-AC3A9309ADA3")]
 [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
 [TypeLibType(((short)(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)))]
 public interface _DLcpus2017qv
 {
  [DispId(1)]
  [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
  [return: MarshalAs(UnmanagedType.BStr)]
  string doSortVerify([MarshalAs(UnmanagedType.BStr)] string xmlConfig);
 }
 
 [ComVisible(false)]
 public delegate void _DLcpus2017qvEvents_CurrentStatusEventHandler([MarshalAs(UnmanagedType.BStr)] string title, double percent, int RPS, int RPos);
 
 [ComImport()]
 [Guid("2AC93BBC-8A2C-4CDA-B0D3-E61E70A1E6CA")]
 [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
 [TypeLibType(((short)(TypeLibTypeFlags.FDispatchable)))]
 public interface _DLcpus2017qvEvents
 {
  /// <summary>
  /// This dispatch ID 1 belongs to the event interface, so it does not clash with doSortVerify's ID
  /// on the method interface.
  /// </summary>
  [DispId(1)]
  [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
  void CurrentStatus([MarshalAs(UnmanagedType.BStr)] string title, double percent, int RPS, int RPos);
 }
 
 [ClassInterface(ClassInterfaceType.None)]
 [TypeLibType(((short)(TypeLibTypeFlags.FHidden)))]
 public sealed class _DLcpus2017qvEvents_SinkHelper : _DLcpus2017qvEvents
 {
  
  public int m_dwCookie;
  
  public _DLcpus2017qvEvents_CurrentStatusEventHandler m_CurrentStatusDelegate;

  internal _DLcpus2017qvEvents_SinkHelper()
  {
    this.m_dwCookie = 0;
    this.m_CurrentStatusDelegate = null;
  }
  
  public void CurrentStatus(string title, double percent, int RPS, int RPos)
  {
    // If no delegate is set, the status callback is dropped without error.
    if ((this.m_CurrentStatusDelegate != null))
    {
      this.m_CurrentStatusDelegate(title, percent, RPS, RPos);
      return;
    }
  }
 }
}
