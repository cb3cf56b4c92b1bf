/*
 * Declares a dispatch-only interface, since InterfaceType 2 is IDispatch. Callers reach doSort on
 * the COM object by DISPID 1, passing one BSTR configuration string.
 */
namespace LCPUS2017QSLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, InterfaceType((short) 2), TypeLibType((short) 0x1010), Guid("3AB92423-C1BA-4DFA-842B-F625E7892999")]
    public interface _DLcpus2017qs
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)][return: MarshalAs(UnmanagedType.BStr)]
        string doSort([MarshalAs(UnmanagedType.BStr), In] string xmlConfig);
    }
}
