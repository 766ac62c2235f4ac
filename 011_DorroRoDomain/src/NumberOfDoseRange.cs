/*
 * Wraps a native dose-range handle whose Min and Max getters return the bounds as new NumberOfDose
 * wrappers, or null when the native handle is 0.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class NumberOfDoseRange : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDoseRange_getMax(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDoseRange_getMin(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void NumberOfDoseRange_release(int list);

		internal NumberOfDoseRange(int pointer) : base(pointer)
		{}

		~NumberOfDoseRange()
		{
			if(_pointer != 0)
			{
				NumberOfDoseRange_release(_pointer);
			}
		}

		public void Dispose()
		{
			// Release first, then zero the handle so the finalizer, which releases only nonzero
			// handles, does not release it again.
			NumberOfDoseRange_release(_pointer);
			_pointer = 0;
		}

		public NumberOfDose Max
		{
			get { int intPointer = NumberOfDoseRange_getMax(_pointer); return intPointer == 0 ? null : new NumberOfDose(intPointer); }
		}
		public NumberOfDose Min
		{
			get { int intPointer = NumberOfDoseRange_getMin(_pointer); return intPointer == 0 ? null : new NumberOfDose(intPointer); }
		}
	}
}
