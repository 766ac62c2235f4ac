/*
 * Typed list of common name group interaction couples, backed by a native list handle. It hands
 * the native item, count and release functions to the base list, and GetInstance turns each item
 * handle into an InteractionCoupleCommonNameGroup.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class InteractionCoupleCommonNameGroupList : AbstractDalverexList<InteractionCoupleCommonNameGroup>
	{
		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleCommonNameGroupList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleCommonNameGroupList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void InteractionCoupleCommonNameGroupList_release(int list);

		internal InteractionCoupleCommonNameGroupList(int pointer) : base(pointer, InteractionCoupleCommonNameGroupList_getItem, InteractionCoupleCommonNameGroupList_getCount, InteractionCoupleCommonNameGroupList_release)
		{
			// nothing more
		}

		/// <summary>
		/// Called with an item handle and makes a new wrapper each time, without a zero check.
		/// </summary>
		internal override InteractionCoupleCommonNameGroup GetInstance(int value)
		{
			return new InteractionCoupleCommonNameGroup(value);
		}
	}
}
