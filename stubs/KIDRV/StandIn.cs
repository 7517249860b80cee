// Stand-in for the meter driver's COM server (KIDRV) and the meter it talks to. The driver and the
// device are not rebuilt: these classes keep simple state so that the interop classes can be
// created and used under Mono, where there is no COM registration. Register() plays that part.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using Interop.MelbeRa;

namespace KIDRV.StandIn
{
	/// <summary>The meter on the serial port, as the host (a test, the example) sets it up.</summary>
	public static class Device
	{
		/// <summary>The serial port the meter sits on.</summary>
		public static short ComPort = 1;
		/// <summary>The light at the meter's port, in dBm.</summary>
		public static double Power = -20.0;
		public static double SerialNo = 104711;
		public static readonly double[] Wavelengths = { 850, 1300, 1310, 1550 };

		internal static int WavelengthIndex;
		internal static int Modulation;
		public static readonly List<MemoryEntry> Memory = new List<MemoryEntry>();
	}

	public sealed class MemoryEntry
	{
		public double Wavelength;
		public double Reading;
		public int Modulation;
	}

	public static class Driver
	{
		/// <summary>
		/// Plays the COM registration of the driver: each interop class is created through Mono's
		/// ExtensibleClassFactory table, which hands back the stand-in behind a COM wrapper.
		/// </summary>
		public static void Register()
		{
			var field = typeof(ExtensibleClassFactory).GetField("hashtable", BindingFlags.NonPublic | BindingFlags.Static);
			var table = (Hashtable)field.GetValue(null);
			table[typeof(ErrMsgsClass)] = Creator(() => new StandInErrMsgs());
			table[typeof(KIMeterClass)] = Creator(() => new StandInMeter());
			table[typeof(KIMeterCtlClass)] = Creator(() => new StandInMeterCtl());
			table[typeof(KIMemDataClass)] = Creator(() => new StandInMemData());
			table[typeof(KISourceClass)] = Creator(() => new StandInSource());
			table[typeof(ConnHolderClass)] = Creator(() => new StandInConnHolder());
			table[typeof(KIATDataClass)] = Creator(() => new StandInATData(Device.Wavelengths[Device.WavelengthIndex]));
			table[typeof(ConnectionPointClass)] = Creator(() => StandInConnectionPoint.Pending);
		}

		private static ObjectCreationDelegate Creator(Func<object> make)
		{
			return outer => Marshal.GetIUnknownForObject(make());
		}
	}

	/// <summary>Driver messages: a message number with its parts, read from ErrMsgs.txt.</summary>
	[ComVisible(true), ClassInterface(ClassInterfaceType.None)]
	public class StandInErrMsgs : IErrMsgs
	{
		private string[] parts = new string[0];

		public bool GetMessage(int MsgNo)
		{
			string file = Path.Combine(Path.GetDirectoryName(typeof(StandInErrMsgs).Assembly.Location), "ErrMsgs.txt");
			foreach (string line in File.ReadAllLines(file))
			{
				string[] fields = line.Split('|');
				if (fields[0] == MsgNo.ToString())
				{
					parts = new string[fields.Length - 1];
					Array.Copy(fields, 1, parts, 0, parts.Length);
					return true;
				}
			}
			parts = new string[0];
			return false;
		}

		public int PartCount()
		{
			return parts.Length;
		}

		public string Part(int n)
		{
			return parts[n];
		}
	}

	/// <summary>A serial link to the device: link state, port and speed.</summary>
	public class SerialLink
	{
		public bool Linked;
		public short Port;
		public int Speed;

		public bool Link(short ComPort, int Speed)
		{
			if (ComPort != Device.ComPort)
			{
				throw new COMException("No meter answers on COM" + ComPort);
			}
			Linked = true;
			Port = ComPort;
			this.Speed = Speed;
			return true;
		}

		/// <summary>Tries each port from Port upwards and returns the one linked, or 0.</summary>
		public short AutoLink(short Port, int Speed)
		{
			if (Device.ComPort < Port)
			{
				return 0;
			}
			Link(Device.ComPort, Speed);
			return Device.ComPort;
		}

		public void UnLink(bool ResetMeter)
		{
			Linked = false;
			if (ResetMeter)
			{
				Device.WavelengthIndex = 0;
				Device.Modulation = 0;
			}
		}

		public void CheckLinked()
		{
			if (!Linked)
			{
				throw new COMException("The meter is not linked");
			}
		}
	}

	/// <summary>The meter: wavelength stepping, memory and serial number.</summary>
	[ComVisible(true), ClassInterface(ClassInterfaceType.None)]
	public class StandInMeter : IKIMeter
	{
		protected readonly SerialLink link = new SerialLink();

		public double get_Modulation()
		{
			return Device.Modulation;
		}

		public void set_Modulation(int pVal)
		{
			link.CheckLinked();
			Device.Modulation = pVal;
		}

		/// <summary>Memory numbers count from 1 on the meter's display, location indexes from 0.</summary>
		public string get_MemTranslateToNumber(int loc_index)
		{
			return (loc_index + 1).ToString();
		}

		public int get_MemTranslateToIndex(int mem_no, bool bID, bool bMem)
		{
			return bMem ? mem_no - 1 : mem_no;
		}

		public double get_LocalSerialNo(short bReread)
		{
			if (bReread != 0)
			{
				link.CheckLinked();
			}
			return Device.SerialNo;
		}

		public void Link(short ComPort, int Speed)
		{
			link.Link(ComPort, Speed);
		}

		public void WavelengthUp()
		{
			link.CheckLinked();
			Device.WavelengthIndex = (Device.WavelengthIndex + 1) % Device.Wavelengths.Length;
		}

		public void WavelengthDown()
		{
			link.CheckLinked();
			Device.WavelengthIndex = (Device.WavelengthIndex + Device.Wavelengths.Length - 1) % Device.Wavelengths.Length;
		}

		public void UnLink(bool ResetMeter)
		{
			link.UnLink(ResetMeter);
		}

		public void DoMap()
		{
			SaveToMem();
		}

		/// <summary>Stores the current reading, at the current wavelength, in the next memory location.</summary>
		public void SaveToMem()
		{
			link.CheckLinked();
			Device.Memory.Add(new MemoryEntry { Wavelength = Device.Wavelengths[Device.WavelengthIndex], Reading = Device.Power, Modulation = Device.Modulation });
		}

		public short AutoLink(short Port, int Speed)
		{
			return link.AutoLink(Port, Speed);
		}

		public object get_AutoTest2WayInfo(int WavelengthId)
		{
			return new StandInATData(get_Wavelength(WavelengthId));
		}

		public object get_AutoTest2WayData(int WavelengthId)
		{
			link.CheckLinked();
			return new StandInATData(get_Wavelength(WavelengthId)) { Reading = Device.Power, Current = true };
		}

		/// <summary>Id 0 is the wavelength the meter is set to; ids from 1 pick the device's list.</summary>
		public double get_Wavelength(int WavelengthId)
		{
			return WavelengthId == 0 ? Device.Wavelengths[Device.WavelengthIndex] : Device.Wavelengths[WavelengthId - 1];
		}

		public double get_DeviceWavelength(int WavelengthId)
		{
			return get_Wavelength(WavelengthId);
		}
	}

	/// <summary>
	/// The meter control: the meter's members, and the connection point container for its events.
	/// </summary>
	[ComVisible(true), ClassInterface(ClassInterfaceType.None)]
	public class StandInMeterCtl : StandInMeter, IKIMeterCtl, UCOMIConnectionPointContainer
	{
		private readonly StandInConnectionPoint point = new StandInConnectionPoint();

		public void FindConnectionPoint(ref Guid riid, out UCOMIConnectionPoint ppCP)
		{
			if (riid != typeof(_KIMeterEvents).GUID)
			{
				throw new COMException("No such connection point", unchecked((int)0x80040200));
			}
			ppCP = point.Wrapper();
		}

		public void EnumConnectionPoints(out UCOMIEnumConnectionPoints ppEnum)
		{
			throw new NotImplementedException();
		}

		/// <summary>The meter sends what it reads: NewData when linked, and a Timer tick with its error state.</summary>
		public void Poll()
		{
			foreach (_KIMeterEvents sink in point.Sinks)
			{
				if (link.Linked)
				{
					sink.NewData(Device.Power, 0);
				}
				sink.Timer(link.Linked ? 0 : 1);
			}
		}

		/// <summary>A two-way autotest result has come in.</summary>
		public void AutoTest()
		{
			foreach (_KIMeterEvents sink in point.Sinks)
			{
				sink.NewATData(get_AutoTest2WayData(0), 0);
			}
		}
	}

	/// <summary>The COM wrapper shell through which the connection point is handed out.</summary>
	[ComImport, Guid("6B1E5C2A-3E0B-4D2C-9A51-2F7E1C0D4B10")]
	internal class ConnectionPointClass
	{
	}

	[ComVisible(true), ClassInterface(ClassInterfaceType.None)]
	public class StandInConnectionPoint : UCOMIConnectionPoint
	{
		[ThreadStatic] internal static StandInConnectionPoint Pending;
		private readonly Dictionary<int, object> sinks = new Dictionary<int, object>();
		private int nextCookie = 1;

		public IEnumerable<object> Sinks
		{
			get { return new List<object>(sinks.Values); }
		}

		internal UCOMIConnectionPoint Wrapper()
		{
			Pending = this;
			return (UCOMIConnectionPoint)new ConnectionPointClass();
		}

		public void Advise(object pUnkSink, out int pdwCookie)
		{
			pdwCookie = nextCookie++;
			sinks.Add(pdwCookie, pUnkSink);
		}

		public void Unadvise(int dwCookie)
		{
			if (!sinks.Remove(dwCookie))
			{
				throw new COMException("Not advised", unchecked((int)0x80040200));
			}
		}

		public void GetConnectionInterface(out Guid pIID)
		{
			pIID = typeof(_KIMeterEvents).GUID;
		}

		public void GetConnectionPointContainer(out UCOMIConnectionPointContainer ppCPC)
		{
			throw new NotImplementedException();
		}

		public void EnumConnections(out UCOMIEnumConnections ppEnum)
		{
			throw new NotImplementedException();
		}
	}

	/// <summary>The stored memory of the meter, read location by location.</summary>
	[ComVisible(true), ClassInterface(ClassInterfaceType.None)]
	public class StandInMemData : IKIMemData
	{
		public double get_SourcePower(short n) { Entry(n); return 0; }
		public double get_MeterReading(short n) { return Entry(n).Reading; }
		public double get_MeterRef(short n) { Entry(n); return 0; }
		public int get_Modulation(short n) { return Entry(n).Modulation; }
		public double get_ReturnLoss(short n) { Entry(n); return 0; }
		public double get_Offset(short n) { Entry(n); return 0; }
		public short get_Direction(short n) { Entry(n); return 0; }
		public double get_RemoteMeterReading(short n) { Entry(n); return 0; }
		public double get_RemoteMeterRef(short n) { Entry(n); return 0; }
		public double get_RemoteReturnLoss(short n) { Entry(n); return 0; }

		private static MemoryEntry Entry(short n)
		{
			if (n < 0 || n >= Device.Memory.Count)
			{
				throw new COMException("No reading stored at location " + n);
			}
			return Device.Memory[n];
		}
	}

	[ComVisible(true), ClassInterface(ClassInterfaceType.None)]
	public class StandInSource : IKISource
	{
		private readonly SerialLink link = new SerialLink();

		public void Link(short ComPort, int Speed) { link.Link(ComPort, Speed); }
		public void UnLink(bool ResetMeter) { link.UnLink(ResetMeter); }
		public short AutoLink(short Port, int Speed) { return link.AutoLink(Port, Speed); }
	}

	[ComVisible(true), ClassInterface(ClassInterfaceType.None)]
	public class StandInConnHolder : IConnHolder
	{
		private readonly SerialLink link = new SerialLink();

		public bool Link(short Port, int Speed) { return link.Link(Port, Speed); }
		public short AutoLink(short Port, int Speed) { return link.AutoLink(Port, Speed); }
		public void UnLink(bool bReset) { link.UnLink(bReset); }
		public string PortName() { return link.Linked ? "COM" + link.Port : ""; }
		public short PortId() { return link.Linked ? link.Port : (short)0; }
		public int PortSpeed() { return link.Linked ? link.Speed : 0; }
		public bool LinkState() { return link.Linked; }
	}

	/// <summary>Two-way autotest data for one wavelength.</summary>
	[ComVisible(true), ClassInterface(ClassInterfaceType.None)]
	public class StandInATData : KIATData
	{
		public readonly double Wavelength;
		public double Reading;
		public bool Current;

		public StandInATData(double wavelength)
		{
			Wavelength = wavelength;
		}

		/// <summary>Whether this holds a result read from the linked meter.</summary>
		public bool GetCurrent()
		{
			return Current;
		}
	}
}
