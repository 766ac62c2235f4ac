/*
 * Typed list of Item records over a native list handle, passing the native item, count and release
 * functions to the base list.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ItemList : AbstractDalverexList<Item>
	{
		[DllImport("dorroro.dll")]
		internal static extern int ItemList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int ItemList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void ItemList_release(int list);

		internal ItemList(int pointer) : base(pointer, ItemList_getItem, ItemList_getCount, ItemList_release)
		{
			// nothing more
		}

		/// <summary>
		/// Each item handle becomes a new Item, released by that Item.
		/// </summary>
		internal override Item GetInstance(int value)
		{
			return new Item(value);
		}
	}
}
