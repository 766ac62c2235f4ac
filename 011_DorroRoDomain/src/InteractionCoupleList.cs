/*
 * Typed list of product interaction couples over a native list handle, passing the native item,
 * count and release functions to the base list.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class InteractionCoupleList : AbstractDalverexList<InteractionCouple>
	{
		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void InteractionCoupleList_release(int list);

		internal InteractionCoupleList(int pointer) : base(pointer, InteractionCoupleList_getItem, InteractionCoupleList_getCount, InteractionCoupleList_release)
		{
			// nothing more
		}

		/// <summary>
		/// Wraps an item handle in a new InteractionCouple; no zero check is made here.
		/// </summary>
		internal override InteractionCouple GetInstance(int value)
		{
			return new InteractionCouple(value);
		}
	}
}
