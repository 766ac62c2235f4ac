/*
 * Exposes a native list of ProductFull handles as a managed list. The base class receives the
 * dorroro.dll indexed-get, count and release functions.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of ProductFull.
    /// </summary>
    public class ProductFullList : AbstractDalverexList<ProductFull>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductFullList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductFullList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductFullList_release(int list);

        internal ProductFullList(int pointer) : base(pointer, ProductFullList_getItem, ProductFullList_getCount, ProductFullList_release)
        {
        }

        /// <summary>
        /// Each item handle is wrapped in a new ProductFull without a zero check.
        /// </summary>
        internal override ProductFull GetInstance(int value)
        {
            return new ProductFull(value);
        }
    }
}
