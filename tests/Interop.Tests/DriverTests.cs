using System;
using System.Reflection;
using System.Runtime.InteropServices;
using Interop.MelbeRa;
using KIDRV.StandIn;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class DriverTests
{
	public DriverTests()
	{
		Driver.Register();
		// SaveToMem appends to this static list, so without clearing it, location 0 could hold
		// another test's reading.
		Device.Memory.Clear();
		// Another test moves the meter to port 3.
		Device.ComPort = 1;
	}

	[Fact]
	public void DriverMessagesAreLoadedWithTheirParts()
	{
		ErrMsgs messages = new ErrMsgs();
		Assert.True(messages.GetMessage(1029031));
		Assert.Equal(5, messages.PartCount());
		Assert.Equal("Clear hold", messages.Part(2));
		// A miss empties the parts, so the count drops to 0.
		Assert.False(messages.GetMessage(42));
		Assert.Equal(0, messages.PartCount());
	}

	[Fact]
	public void MeterStepsWavelengthsAndStoresReadingsReadBackFromMemory()
	{
		KIMeter meter = new KIMeter();
		// Nothing is linked yet, so CheckLinked throws.
		Assert.Throws<COMException>(() => meter.WavelengthUp());
		Assert.Equal(1, meter.AutoLink(1, 9600));
		double first = meter.get_Wavelength(0);
		meter.WavelengthUp();
		// With the index at 0, one step up gives index 1, the same wavelength that id 2 names
		// (Wavelengths[1]).
		Assert.Equal(meter.get_Wavelength(2), meter.get_DeviceWavelength(0));
		meter.WavelengthDown();
		meter.WavelengthDown();
		// Two steps down from index 1 wrap round: 1 to 0, then (0+4-1)%4 = 3, the same wavelength
		// that id 4 names.
		Assert.Equal(meter.get_Wavelength(Device.Wavelengths.Length), meter.get_Wavelength(0));
		meter.WavelengthUp();
		Assert.Equal(first, meter.get_Wavelength(0));

		meter.set_Modulation(2);
		Device.Power = -12.5;
		meter.SaveToMem();
		Device.Power = -14;
		// DoMap saves again, so location 1 holds -14 with modulation 2.
		meter.DoMap();
		KIMemData memory = new KIMemData();
		Assert.Equal(-12.5, memory.get_MeterReading(0));
		Assert.Equal(-14, memory.get_MeterReading(1));
		Assert.Equal(2, memory.get_Modulation(1));
		// Only locations 0 and 1 exist.
		Assert.Throws<COMException>(() => memory.get_MeterReading(2));
		Assert.Equal(2.0, meter.get_Modulation());

		Assert.Equal(4, meter.get_MemTranslateToIndex(5, false, true));
		Assert.Equal("5", meter.get_MemTranslateToNumber(4));
		Assert.Equal(Device.SerialNo, meter.get_LocalSerialNo(1));

		// A reset clears the modulation and the wavelength index, and unlinking makes the next
		// SaveToMem throw.
		meter.UnLink(true);
		Assert.Equal(0.0, meter.get_Modulation());
		Assert.Throws<COMException>(() => meter.SaveToMem());
	}

	[Fact]
	public void LinksFindTheMeterOnlyOnItsPort()
	{
		Device.ComPort = 3;
		KISource source = new KISource();
		Assert.Throws<COMException>(() => source.Link(1, 9600));
		// The start port 4 lies above the meter's port 3, so 0 comes back.
		Assert.Equal(0, source.AutoLink(4, 9600));
		Assert.Equal(3, source.AutoLink(1, 19200));

		ConnHolder holder = new ConnHolder();
		Assert.False(holder.LinkState());
		Assert.True(holder.Link(3, 19200));
		Assert.Equal("COM3", holder.PortName());
		Assert.Equal(3, holder.PortId());
		Assert.Equal(19200, holder.PortSpeed());
		holder.UnLink(false);
		Assert.False(holder.LinkState());
		// An unlinked holder reports port 0.
		Assert.Equal(0, holder.PortId());
	}

	[Fact]
	public void TwoWayAutotestDataIsCurrentOnlyWhenRead()
	{
		KIMeter meter = new KIMeter();
		meter.Link(1, 9600);
		// Info data leaves Current false; only Data, read over the link, sets it.
		Assert.False(((KIATData)meter.get_AutoTest2WayInfo(1)).GetCurrent());
		Assert.True(((KIATData)meter.get_AutoTest2WayData(1)).GetCurrent());
	}
}

public class EventProviderTests
{
	private readonly StandInMeterCtl control = new StandInMeterCtl();
	private readonly object provider;
	private readonly _KIMeterEvents_Event events;

	public EventProviderTests()
	{
		Driver.Register();
		Device.ComPort = 1;
		control.Link(1, 9600);
		Type type = typeof(KIMeterCtl).Assembly.GetType("Interop.MelbeRa._KIMeterEvents_EventProvider");
		// The provider type is internal, so it is built by reflection with the control as its
		// connection point container.
		provider = Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { control }, null);
		events = (_KIMeterEvents_Event)provider;
	}

	private object ConnectionPoint
	{
		get { return provider.GetType().GetField("m_ConnectionPoint", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(provider); }
	}

	[Fact]
	public void HandlersAreAdvisedCalledAndTheLastRemovalReleasesTheConnectionPoint()
	{
		double power = 0;
		int ticks = 0;
		_KIMeterEvents_NewDataEventHandler onData = (p, e) => power = p;
		_KIMeterEvents_TimerEventHandler onTimer = e => ticks++;
		// Removing handlers before any are advised must not throw.
		events.NewData -= onData;
		events.NewATData -= (d, e) => { };
		events.NewData += onData;
		events.Timer += onTimer;
		Device.Power = -7.5;
		control.Poll();
		Assert.Equal(-7.5, power);
		Assert.Equal(1, ticks);

		events.NewData -= onData;
		// The Timer handler is still advised, so the connection point stays.
		Assert.NotNull(ConnectionPoint);
		Device.Power = -9;
		control.Poll();
		Assert.Equal(-7.5, power);
		Assert.Equal(2, ticks);

		events.Timer -= onTimer;
		// The last removal releases the connection point.
		Assert.Null(ConnectionPoint);
		control.Poll();
		Assert.Equal(2, ticks);
		// Removing a handler again after release must not throw.
		events.Timer -= onTimer;
	}

	[Fact]
	public void DisposeUnadvisesWhatIsLeft()
	{
		object data = null;
		int ticks = 0;
		events.NewATData += (d, e) => data = d;
		events.Timer += e => ticks++;
		control.AutoTest();
		Assert.True(((KIATData)data).GetCurrent());

		((IDisposable)provider).Dispose();
		Assert.Null(ConnectionPoint);
		data = null;
		control.Poll();
		control.AutoTest();
		// Before Dispose, only AutoTest ran, and it fires no Timer, so ticks stays 0.
		Assert.Equal(0, ticks);
		Assert.Null(data);
	}
}
