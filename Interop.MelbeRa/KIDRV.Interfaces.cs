/*
 * Declares the meter driver's COM interfaces as managed interop types. Through CoClass, each
 * coclass interface names the class that the runtime creates when C# code writes new on the
 * interface, for example new KIMeter(). KIMeterCtl also takes on _KIMeterEvents_Event, so one
 * object serves both calls and events. Adding or removing those events goes through
 * _KIMeterEvents_EventProvider, whose teardown is shown here.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace Interop.MelbeRa
{
	[ComImport]
	[Guid("C751B5DD-9AD3-42DB-853B-A2B991C779E2")]
	[CoClass(typeof(KIMemDataClass))]
	public interface KIMemData : IKIMemData
	{
	}

	[ComImport]
	[Guid("FEC8D200-7E54-49A0-A548-F6BF4220F52F")]
	[CoClass(typeof(KIMeterClass))]
	public interface KIMeter : IKIMeter
	{
	}

	/// <summary>
	/// Both base interfaces come in together, so a KIMeterCtl reference can call methods and take
	/// event handlers without a cast.
	/// </summary>
	[ComImport]
	[Guid("2B3FAC6B-BECE-49E7-BB17-0119A768D7B8")]
	[CoClass(typeof(KIMeterCtlClass))]
	public interface KIMeterCtl : IKIMeterCtl, _KIMeterEvents_Event
	{
	}

	[ComImport]
	[Guid("FBCA64CF-2208-44EA-8775-2C9CB38FEFC4")]
	[CoClass(typeof(KISourceClass))]
	public interface KISource : IKISource
	{
	}

	[ComImport]
	[Guid("D8F3BBF0-292A-4903-BE34-1E6FE505DA6A")]
	[CoClass(typeof(ConnHolderClass))]
	public interface ConnHolder : IConnHolder
	{
	}

	[ComImport]
	[Guid("1AC6A0E9-0593-42EC-BA4A-51ED33A6C8DB")]
	[CoClass(typeof(ErrMsgsClass))]
	public interface ErrMsgs : IErrMsgs
	{
	}

	[ComImport]
	[Guid("F55C857F-2520-41D1-A54D-75E5D345959B")]
	[CoClass(typeof(KIATDataClass))]
	public interface KIATData : IKIATData
	{
	}

	/// <summary>
	/// The managed face of the _KIMeterEvents source interface: adding a handler advises a sink
	/// through _KIMeterEvents_EventProvider.
	/// </summary>
	[ComEventInterface(typeof(_KIMeterEvents), typeof(_KIMeterEvents_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface _KIMeterEvents_Event
	{
		event _KIMeterEvents_NewATDataEventHandler NewATData;

		event _KIMeterEvents_TimerEventHandler Timer;

		event _KIMeterEvents_NewDataEventHandler NewData;
	}

	internal sealed partial class _KIMeterEvents_EventProvider
	{
		/// <summary>
		/// Unadvises every sink still in the list and releases the connection point. The provider
		/// is then back in its state before Init.
		/// </summary>
		public void Finalize()
		{
			Monitor.Enter(this);
			try
			{
				// With no connection point, either nothing was ever advised or teardown already
				// ran, so a second call is harmless.
				if (m_ConnectionPoint == null)
				{
					return;
				}
				foreach (_KIMeterEvents_SinkHelper tmpSinkHelper in m_aEventSinkHelpers)
				{
					// Each helper holds the cookie its Advise returned; unadvising it stops the
					// source from calling that sink.
					m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
				}
				// Drops the runtime wrapper's reference so the source object can be released.
				Marshal.ReleaseComObject(m_ConnectionPoint);
				m_ConnectionPoint = null;
				m_aEventSinkHelpers = null;
			}
			catch (Exception)
			{
			}
			finally
			{
				// Runs even when Unadvise or the release throws, so the monitor is never left
				// held.
				Monitor.Exit(this);
			}
		}
	}
}
