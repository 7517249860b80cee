// Example host of the interop assembly: links a meter, steps its wavelength, saves a reading and
// reads it back from the meter's memory, then prints a driver message.
using System;
using Interop.MelbeRa;

class Program
{
	static void Main()
	{
		KIDRV.StandIn.Driver.Register();

		KIMeter meter = new KIMeter();
		short port = meter.AutoLink(1, 9600);
		Console.WriteLine("Meter " + meter.get_LocalSerialNo(0) + " linked on port " + port);
		meter.WavelengthUp();
		Console.WriteLine("Wavelength: " + meter.get_Wavelength(0) + " nm");
		meter.SaveToMem();

		KIMemData memory = new KIMemData();
		Console.WriteLine("Memory " + meter.get_MemTranslateToNumber(0) + ": " + memory.get_MeterReading(0) + " dBm");
		meter.UnLink(false);

		ErrMsgs messages = new ErrMsgs();
		messages.GetMessage(1088051);
		Console.WriteLine("Driver message 1088051: " + string.Join(" / ", Parts(messages)));
	}

	static string[] Parts(ErrMsgs messages)
	{
		string[] parts = new string[messages.PartCount()];
		for (int i = 0; i < parts.Length; i++)
		{
			parts[i] = messages.Part(i);
		}
		return parts;
	}
}
