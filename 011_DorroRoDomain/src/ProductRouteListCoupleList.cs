/*
 * Presents a native list of ProductRouteListCouple by passing this type's native item, count and
 * release calls to the base list and wrapping each raw item value.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of ProductRouteListCouple.
    /// </summary>
    public class ProductRouteListCoupleList : AbstractDalverexList<ProductRouteListCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductRouteListCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductRouteListCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductRouteListCoupleList_release(int list);

        /// <summary>
        /// The native list handle and the three calls reach the base constructor as received.
        /// </summary>
        internal ProductRouteListCoupleList(int pointer) : base(pointer, ProductRouteListCoupleList_getItem, ProductRouteListCoupleList_getCount, ProductRouteListCoupleList_release)
        {
        }

        /// <summary>
        /// Every call wraps the raw value in a new ProductRouteListCouple, so repeated calls give
        /// distinct objects.
        /// </summary>
        internal override ProductRouteListCouple GetInstance(int value)
        {
            return new ProductRouteListCouple(value);
        }
    }
}
