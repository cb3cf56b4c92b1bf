/*
 * Declares a COM control: its doEncode passes two BSTR strings to the component and returns one,
 * and its isOpen returns a bool. The managed class and its dispatch interface use the same
 * DispIds, 1 and 2, and the control's events come through the _DUsps4cbwEvents source interface.
 */
namespace USPS4CBWLib
{
	using System;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class _DUsps4cbwEvents_SinkHelper : _DUsps4cbwEvents
	{
		public int m_dwCookie;

		/// <summary>
		/// Internal, so only code in this assembly can create a sink helper; the cookie starts at
		/// zero.
		/// </summary>
		internal _DUsps4cbwEvents_SinkHelper()
		{
			m_dwCookie = 0;
		}
	}

	/// <summary>
	/// ComSourceInterfaces takes a null-separated list of event interfaces ended by a double null,
	/// so the string names just one source interface.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
	[Guid("7057480C-A4DC-49BC-A634-2AD7C3299B42")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("USPS4CBWLib._DUsps4cbwEvents\0\0")]
	[ComImport]
	public class Usps4cbwClass : _DUsps4cbw, Usps4cbw, _DUsps4cbwEvents_Event
	{
		// Methods
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(1)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string doEncode([MarshalAs(UnmanagedType.BStr)] string TrackPtr, [MarshalAs(UnmanagedType.BStr)] string RoutePtr);

		/// <summary>
		/// DispId 2 matches isOpen on _DUsps4cbw, so a late-bound call reaches this method.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern bool isOpen();

	}

	/// <summary>
	/// Being IDispatch-only, calls reach the component through Invoke by DispId, not by the order
	/// of the methods.
	/// </summary>
	[Guid("296BDC39-B004-4D02-8797-9E8F5BCFFC9F")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComImport]
	public interface _DUsps4cbw
	{
		// Methods
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(1)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string doEncode([MarshalAs(UnmanagedType.BStr)] string TrackPtr, [MarshalAs(UnmanagedType.BStr)] string RoutePtr);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(2)]
		bool isOpen();

	}
}
