/*
 * Declares managed wrappers for COM classes and one event interface from a type library: a
 * memory-data object, a meter, a meter control and a source. Each class is marked ComImport with a
 * class GUID, so creating it with new makes the runtime create the COM object. Every extern
 * InternalCall member runs no managed code; the runtime forwards the call to the matching member
 * of that COM object. KIMeterCtlClass also raises NewData, Timer and NewATData, which come from
 * the _KIMeterEvents dispatch interface and use the delegate types declared at the end.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Permissions;

namespace Interop.MelbeRa
{
	/// <summary>
	/// ClassInterfaceType.None means no class interface is generated, so clients reach these
	/// members only through IKIMemData and KIMemData.
	/// </summary>
	[ComImport]
	[Guid("8CF03E03-EAE9-11D2-BFBB-444553540000")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class KIMemDataClass : IKIMemData, KIMemData
	{
		/// <summary>
		/// SpecialName marks this as a property getter, and the short argument is its index, which
		/// defaults to 0 when omitted.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(4)]
		public virtual extern double get_SourcePower([In] short n = 0);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(5)]
		public virtual extern double get_MeterReading([In] short n = 0);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(6)]
		public virtual extern double get_MeterRef([In] short n = 0);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(7)]
		public virtual extern int get_Modulation([In] short n = 0);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(9)]
		public virtual extern double get_ReturnLoss([In] short n = 0);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(10)]
		public virtual extern double get_Offset([In] short n = 0);

		/// <summary>
		/// This is the only getter in the class whose index has no default and no In marker, so
		/// every caller must pass n.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(13)]
		public virtual extern short get_Direction(short n);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(14)]
		public virtual extern double get_RemoteMeterReading([In] short n = 0);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(15)]
		public virtual extern double get_RemoteMeterRef([In] short n = 0);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(16)]
		public virtual extern double get_RemoteReturnLoss([In] short n = 0);
	}

	[ComImport]
	[Guid("E8944E2F-EA37-11D2-BFBB-444553540000")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class KIMeterClass : IKIMeter, KIMeter
	{
		/// <summary>
		/// The getter and the setter below share dispatch id 7, which makes them the get and put
		/// halves of one Modulation property.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(7)]
		public virtual extern double get_Modulation();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(7)]
		public virtual extern void set_Modulation([In] int pVal);

		/// <summary>
		/// The BStr returned by the COM object is marshalled into a managed string.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(16)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string get_MemTranslateToNumber([In] int loc_index);

		/// <summary>
		/// The two bool arguments are passed to the COM object as they are; their meaning is
		/// defined only by that object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(17)]
		public virtual extern int get_MemTranslateToIndex([In] int mem_no, [In] bool bID, [In] bool bMem);

		/// <summary>
		/// bReread defaults to 0 and is passed as a short, not a bool.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(21)]
		public virtual extern double get_LocalSerialNo([In] short bReread = 0);

		/// <summary>
		/// If the caller omits the arguments, port 1 and speed 9600 are sent.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1000)]
		public virtual extern void Link([In] short ComPort = 1, [In] int Speed = 9600);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1001)]
		public virtual extern void WavelengthUp();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1002)]
		public virtual extern void WavelengthDown();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1003)]
		public virtual extern void UnLink([In] bool ResetMeter = false);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1004)]
		public virtual extern void DoMap();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1005)]
		public virtual extern void SaveToMem();

		/// <summary>
		/// Takes the same defaults as Link, but returns a short result from the COM object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1006)]
		public virtual extern short AutoLink([In] short Port = 1, [In] int Speed = 9600);

		/// <summary>
		/// Returns an IDispatch-only object, so its members can be reached only through late
		/// binding, for example with dynamic or reflection.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(1007)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		public virtual extern object get_AutoTest2WayInfo(int WavelengthId);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(1008)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		public virtual extern object get_AutoTest2WayData(int WavelengthId);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(27)]
		public virtual extern double get_Wavelength([In] int WavelengthId = 0);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(31)]
		public virtual extern double get_DeviceWavelength([In] int WavelengthId = 0);
	}

	/// <summary>
	/// ComSourceInterfaces takes a null-separated list of interface names, so the runtime wires
	/// this class's events to the _KIMeterEvents connection point.
	/// </summary>
	[ComImport]
	[Guid("E8944E31-EA37-11D2-BFBB-444553540000")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("Interop.MelbeRa._KIMeterEvents\0\0")]
	public class KIMeterCtlClass : IKIMeterCtl, KIMeterCtl, _KIMeterEvents_Event
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(16)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string get_MemTranslateToNumber(int loc_index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(17)]
		public virtual extern int get_MemTranslateToIndex(int mem_no, bool bID, bool bMem);

		/// <summary>
		/// This class gives the member dispatch id 2007, while KIMeterClass uses 1007 for the same
		/// name. Each id is resolved against its own interface, so neither can be copied from the
		/// other.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(2007)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		public virtual extern object get_AutoTest2WayInfo(int WavelengthId);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1000)]
		public virtual extern void Link([In] short ComPort = 1, [In] int Speed = 9600);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1001)]
		public virtual extern void WavelengthUp();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1002)]
		public virtual extern void WavelengthDown();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1003)]
		public virtual extern void UnLink([In] bool ResetMeter = false);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1004)]
		public virtual extern void DoMap();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1005)]
		public virtual extern void SaveToMem();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1006)]
		public virtual extern short AutoLink([In] short Port = 1, [In] int Speed = 9600);

		/// <summary>
		/// Adding a handler subscribes it, through _KIMeterEvents_Event, to the COM object's event
		/// source, and the COM object decides when it fires.
		/// </summary>
		public virtual extern event _KIMeterEvents_NewATDataEventHandler NewATData;

		public virtual extern event _KIMeterEvents_TimerEventHandler Timer;

		public virtual extern event _KIMeterEvents_NewDataEventHandler NewData;
	}

	/// <summary>
	/// This source numbers its members differently from the meter: UnLink is 1001 and AutoLink is
	/// 1002.
	/// </summary>
	[ComImport]
	[Guid("4B4D1521-33BF-11D4-BFBF-004F4C00D872")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class KISourceClass : IKISource, KISource
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1000)]
		public virtual extern void Link([In] short ComPort = 1, [In] int Speed = 9600);

		/// <summary>
		/// The parameter is named ResetMeter even on this source, and it defaults to false.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1001)]
		public virtual extern void UnLink([In] bool ResetMeter = false);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1002)]
		public virtual extern short AutoLink([In] short Port = 1, [In] int Speed = 9600);
	}

	/// <summary>
	/// A dispatch-only sink: the COM object calls the matching handler by DispId 1, 2 or 3, not
	/// through a vtable slot.
	/// </summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[Guid("46F0FE40-EA39-11D2-BFBB-444553540000")]
	public interface _KIMeterEvents
	{
		/// <summary>
		/// PreserveSig stops the runtime from turning an HRESULT into an exception. Each event
		/// passes an ErrorState code along with its data.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(1)]
		void NewData([In] double Power, [In] int ErrorState);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(2)]
		void Timer([In] int ErrorState);

		/// <summary>
		/// AtObj arrives as an IDispatch object and needs late binding to read it.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(3)]
		void NewATData([In][MarshalAs(UnmanagedType.IDispatch)] object AtObj, [In] int ErrorState);
	}

	/// <summary>
	/// These delegates are not visible to COM. They exist only for the managed event wrapper.
	/// </summary>
	[ComVisible(false)]
	public delegate void _KIMeterEvents_NewATDataEventHandler([In][MarshalAs(UnmanagedType.IDispatch)] object AtObj, [In] int ErrorState);

	/// <summary>
	/// The parameters match NewData in _KIMeterEvents: a power value and an error code.
	/// </summary>
	[ComVisible(false)]
	public delegate void _KIMeterEvents_NewDataEventHandler([In] double Power, [In] int ErrorState);

	/// <summary>
	/// The only parameter is the error code, matching Timer in _KIMeterEvents.
	/// </summary>
	[ComVisible(false)]
	public delegate void _KIMeterEvents_TimerEventHandler([In] int ErrorState);
}
