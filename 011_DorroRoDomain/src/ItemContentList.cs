/*
 * Typed list of ItemContent records over a native list handle, passing the native item, count and
 * release functions to the base list.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ItemContentList : AbstractDalverexList<ItemContent>
	{
		[DllImport("dorroro.dll")]
		internal static extern int ItemContentList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int ItemContentList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void ItemContentList_release(int list);

		internal ItemContentList(int pointer) : base(pointer, ItemContentList_getItem, ItemContentList_getCount, ItemContentList_release)
		{
			// nothing more
		}

		/// <summary>
		/// Wraps each item handle in a new ItemContent.
		/// </summary>
		internal override ItemContent GetInstance(int value)
		{
			return new ItemContent(value);
		}
	}
}
