/*
 * Pairs a side effect with a list of drugs that carry side-effect frequencies. Both are read from
 * one native handle through dorroro.dll, and Dispose or the finalizer releases that handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class OrderedDrugsSideEffect : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern int OrderedDrugsSideEffect_getDrugs(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int OrderedDrugsSideEffect_getSideEffect(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void OrderedDrugsSideEffect_release(int list);

		internal OrderedDrugsSideEffect(int pointer) : base(pointer)
		{}

		~OrderedDrugsSideEffect()
		{
			if(_pointer != 0)
			{
				OrderedDrugsSideEffect_release(_pointer);
			}
		}

		public void Dispose()
		{
			OrderedDrugsSideEffect_release(_pointer);
			_pointer = 0;
		}

		public DrugWithSideEffectFrequencyList Drugs
		{
			// The drug list is wrapped without a zero check, so this never returns null, while
			// SideEffect returns null for a zero handle.
			get { return new DrugWithSideEffectFrequencyList(OrderedDrugsSideEffect_getDrugs(_pointer)); }
		}
		public SideEffect SideEffect
		{
			get { int intPointer = OrderedDrugsSideEffect_getSideEffect(_pointer); return intPointer == 0 ? null : new SideEffect(intPointer); }
		}
	}
}
