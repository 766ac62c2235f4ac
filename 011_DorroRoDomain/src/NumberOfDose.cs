/*
 * Wraps a native dose handle, reading type, unit and value through dorroro.dll getters on each
 * property access; Dispose or the finalizer releases the handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class NumberOfDose : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern PosologyFrequencyType NumberOfDose_getType(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int NumberOfDose_getUnit(int instance);
		[DllImport("dorroro.dll")]
		internal static extern double NumberOfDose_getValue(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void NumberOfDose_release(int list);

		internal NumberOfDose(int pointer) : base(pointer)
		{}

		~NumberOfDose()
		{
			if(_pointer != 0)
			{
				NumberOfDose_release(_pointer);
			}
		}

		public void Dispose()
		{
			// Zeroing the handle after release makes the finalizer's nonzero check skip a second
			// release.
			NumberOfDose_release(_pointer);
			_pointer = 0;
		}

		public PosologyFrequencyType Type
		{
			get { return NumberOfDose_getType(_pointer); }
		}
		public PosologyUnit Unit
		{
			// A zero unit handle means no unit and yields null; each read builds a new
			// PosologyUnit wrapper.
			get { int intPointer = NumberOfDose_getUnit(_pointer); return intPointer == 0 ? null : new PosologyUnit(intPointer); }
		}
		public double Value
		{
			get { return NumberOfDose_getValue(_pointer); }
		}
	}
}
