/*
 * Declares the outgoing dispatch interface that the COM object calls to report status: a title, a
 * percent value and two integers, all sent through DISPID 1.
 */
namespace LCPUS2017QSLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType((short) 0x1000), InterfaceType((short) 2), ComImport, Guid("24B3608C-ED54-44A7-B37F-4E0F0380AF70")]
    public interface _DLcpus2017qsEvents
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void CurrentStatus([MarshalAs(UnmanagedType.BStr), In] string title, double percent, int RPS, int RPos);
    }
}
