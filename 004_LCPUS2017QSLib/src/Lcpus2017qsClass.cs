/*
 * Wraps a COM object: a call to doSort is routed by the runtime to that object, with the string
 * passed and returned as a BSTR, and its events are raised through _DLcpus2017qsEvents.
 */
namespace LCPUS2017QSLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComSourceInterfaces("LCPUS2017QSLib._DLcpus2017qsEvents\0\0"), ClassInterface(ClassInterfaceType.None), Guid("3A8818FC-E4E2-411C-B180-2AC91D5EAEAB"), TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl), ComImport]
    public class Lcpus2017qsClass : _DLcpus2017qs, Lcpus2017qs, _DLcpus2017qsEvents_Event
    {
        /// <summary>
        /// With InternalCall and extern, managed code supplies no body. The runtime's COM interop
        /// carries out the call through DISPID 1.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string doSort([In, MarshalAs(UnmanagedType.BStr)] string xmlConfig);
    }
}
