/*
 * Typed view of a native price-range list. The base class gets the native item, count and release
 * functions, and GetInstance turns an item handle into a new PriceRange.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PriceRangeList : AbstractDalverexList<PriceRange>
    {
        [DllImport("dorroro.dll")]
		internal static extern int PriceRangeList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
		internal static extern int PriceRangeList_getCount(int list);

        [DllImport("dorroro.dll")]
		internal static extern void PriceRangeList_release(int list);

        internal PriceRangeList(int pointer) : base(pointer, PriceRangeList_getItem, PriceRangeList_getCount, PriceRangeList_release)
        {

        }

        internal override PriceRange GetInstance(int value)
        {
            return new PriceRange(value);
        }
    }
}
