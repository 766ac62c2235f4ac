/*
 * Presents a native list of ProductRangeProductCouple: the base list is given this type's native
 * item, count and release entry points, and each raw item value is wrapped here.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of ProductRangeProductCouple.
    /// </summary>
    public class ProductRangeProductCoupleList : AbstractDalverexList<ProductRangeProductCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductRangeProductCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductRangeProductCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductRangeProductCoupleList_release(int list);

        /// <summary>
        /// The method groups convert to the base constructor's delegate parameters, so the three
        /// native calls need no extra wrapper code.
        /// </summary>
        internal ProductRangeProductCoupleList(int pointer) : base(pointer, ProductRangeProductCoupleList_getItem, ProductRangeProductCoupleList_getCount, ProductRangeProductCoupleList_release)
        {
        }

        /// <summary>
        /// A new ProductRangeProductCouple is built around the raw value on every call.
        /// </summary>
        internal override ProductRangeProductCouple GetInstance(int value)
        {
            return new ProductRangeProductCouple(value);
        }
    }
}
