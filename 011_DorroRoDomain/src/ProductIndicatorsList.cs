/*
 * Exposes a native list of ProductIndicators handles as a managed list. The base class receives
 * the dorroro.dll functions for item, count and release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of ProductIndicators.
    /// </summary>
    public class ProductIndicatorsList : AbstractDalverexList<ProductIndicators>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductIndicatorsList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductIndicatorsList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductIndicatorsList_release(int list);

        /// <summary>
        /// The three native entry points go to the base class in the order item, count, release.
        /// </summary>
        internal ProductIndicatorsList(int pointer) : base(pointer, ProductIndicatorsList_getItem, ProductIndicatorsList_getCount, ProductIndicatorsList_release)
        {
        }

        /// <summary>
        /// Each item handle is wrapped in a new ProductIndicators without a zero check.
        /// </summary>
        internal override ProductIndicators GetInstance(int value)
        {
            return new ProductIndicators(value);
        }
    }
}
