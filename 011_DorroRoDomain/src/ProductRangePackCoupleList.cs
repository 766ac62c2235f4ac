/*
 * Presents a native list of ProductRangePackCouple by giving the base list this type's native
 * lookup, count and release calls and wrapping each raw item value.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of ProductRangePackCouple.
    /// </summary>
    public class ProductRangePackCoupleList : AbstractDalverexList<ProductRangePackCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductRangePackCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductRangePackCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductRangePackCoupleList_release(int list);

        /// <summary>
        /// The three DllImport methods convert to the base constructor's delegate parameters, and
        /// the list handle goes along as received.
        /// </summary>
        internal ProductRangePackCoupleList(int pointer) : base(pointer, ProductRangePackCoupleList_getItem, ProductRangePackCoupleList_getCount, ProductRangePackCoupleList_release)
        {
        }

        /// <summary>
        /// Produces a new ProductRangePackCouple around the raw value on each call, so separate
        /// calls never share a wrapper.
        /// </summary>
        internal override ProductRangePackCouple GetInstance(int value)
        {
            return new ProductRangePackCouple(value);
        }
    }
}
