/*
 * Exposes a native list of ProductGenericGroup handles as a managed list. The base class receives
 * the dorroro.dll item, count and release functions.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of ProductGenericGroup.
    /// </summary>
    public class ProductGenericGroupList : AbstractDalverexList<ProductGenericGroup>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductGenericGroupList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductGenericGroupList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductGenericGroupList_release(int list);

        /// <summary>
        /// The list handle goes to the base class along with the three native functions, in the
        /// order item, count, release.
        /// </summary>
        internal ProductGenericGroupList(int pointer) : base(pointer, ProductGenericGroupList_getItem, ProductGenericGroupList_getCount, ProductGenericGroupList_release)
        {
        }

        /// <summary>
        /// Wraps one item handle in a new ProductGenericGroup, which later releases the handle on
        /// its own.
        /// </summary>
        internal override ProductGenericGroup GetInstance(int value)
        {
            return new ProductGenericGroup(value);
        }
    }
}
