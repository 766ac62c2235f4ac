/*
 * Presents a native list of ProductRange: the base list gets this type's native item, count and
 * release calls, and raw item values become ProductRange wrappers.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of ProductRange.
    /// </summary>
    public class ProductRangeList : AbstractDalverexList<ProductRange>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductRangeList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductRangeList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductRangeList_release(int list);

        /// <summary>
        /// The list handle and the three native calls are passed to the base unchanged.
        /// </summary>
        internal ProductRangeList(int pointer) : base(pointer, ProductRangeList_getItem, ProductRangeList_getCount, ProductRangeList_release)
        {
        }

        /// <summary>
        /// Each call builds a new ProductRange around the raw value, so two calls give two distinct
        /// objects.
        /// </summary>
        internal override ProductRange GetInstance(int value)
        {
            return new ProductRange(value);
        }
    }
}
