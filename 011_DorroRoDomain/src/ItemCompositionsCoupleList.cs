/*
 * Typed list of item and compositions pairings over a native list handle, passing the native item,
 * count and release functions to the base list.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ItemCompositionsCoupleList : AbstractDalverexList<ItemCompositionsCouple>
	{
		[DllImport("dorroro.dll")]
		internal static extern int ItemCompositionsCoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int ItemCompositionsCoupleList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void ItemCompositionsCoupleList_release(int list);

		internal ItemCompositionsCoupleList(int pointer) : base(pointer, ItemCompositionsCoupleList_getItem, ItemCompositionsCoupleList_getCount, ItemCompositionsCoupleList_release)
		{
			// nothing more
		}

		/// <summary>
		/// Each item handle is wrapped in a new ItemCompositionsCouple, which then owns its
		/// release.
		/// </summary>
		internal override ItemCompositionsCouple GetInstance(int value)
		{
			return new ItemCompositionsCouple(value);
		}
	}
}
