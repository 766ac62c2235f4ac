/*
 * Wraps a native dose-count handle and exposes its parts as wrapper objects: duration ranges, a
 * maximum dose, a usual dose range, alerts and routes. Each property calls its dorroro.dll getter
 * on every access and builds a fresh wrapper, so repeated reads yield distinct objects. Dispose or
 * the finalizer releases the handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class NumberOfDoses : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDoses_getAbsoluteDurationRange(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDoses_getAlerts(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDoses_getMaxAbsoluteNumberOfDose(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDoses_getRoutes(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDoses_getUsualDurationRange(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDoses_getUsualNumberOfDoseRange(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void NumberOfDoses_release(int list);

		internal NumberOfDoses(int pointer) : base(pointer)
		{}

		~NumberOfDoses()
		{
			if(_pointer != 0)
			{
				NumberOfDoses_release(_pointer);
			}
		}

		public void Dispose()
		{
			// Zeroing after release stops the finalizer from releasing the same handle again.
			NumberOfDoses_release(_pointer);
			_pointer = 0;
		}

		public DurationRange AbsoluteDurationRange
		{
			get { int intPointer = NumberOfDoses_getAbsoluteDurationRange(_pointer); return intPointer == 0 ? null : new DurationRange(intPointer); }
		}
		public SimplePosologyAlertList Alerts
		{
			// Unlike the single-object getters, the list getters wrap the returned handle without
			// a zero check, so Alerts and Routes never return null.
			get { return new SimplePosologyAlertList(NumberOfDoses_getAlerts(_pointer)); }
		}
		public NumberOfDose MaxAbsoluteNumberOfDose
		{
			get { int intPointer = NumberOfDoses_getMaxAbsoluteNumberOfDose(_pointer); return intPointer == 0 ? null : new NumberOfDose(intPointer); }
		}
		public RouteList Routes
		{
			get { return new RouteList(NumberOfDoses_getRoutes(_pointer)); }
		}
		public DurationRange UsualDurationRange
		{
			get { int intPointer = NumberOfDoses_getUsualDurationRange(_pointer); return intPointer == 0 ? null : new DurationRange(intPointer); }
		}
		public NumberOfDoseRange UsualNumberOfDoseRange
		{
			get { int intPointer = NumberOfDoses_getUsualNumberOfDoseRange(_pointer); return intPointer == 0 ? null : new NumberOfDoseRange(intPointer); }
		}
	}
}
