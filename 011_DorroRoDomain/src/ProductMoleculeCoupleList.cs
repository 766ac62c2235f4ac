/*
 * Exposes a native list of ProductMoleculeCouple handles as a managed list. The base class
 * receives the dorroro.dll indexed-get, count and release functions.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of ProductMoleculeCouple.
    /// </summary>
    public class ProductMoleculeCoupleList : AbstractDalverexList<ProductMoleculeCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductMoleculeCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductMoleculeCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductMoleculeCoupleList_release(int list);

        /// <summary>
        /// The list handle and the three native functions are passed to the base class in the order
        /// item, count, release.
        /// </summary>
        internal ProductMoleculeCoupleList(int pointer) : base(pointer, ProductMoleculeCoupleList_getItem, ProductMoleculeCoupleList_getCount, ProductMoleculeCoupleList_release)
        {
        }

        /// <summary>
        /// Wraps one item handle in a new ProductMoleculeCouple, which owns the later release of
        /// that handle.
        /// </summary>
        internal override ProductMoleculeCouple GetInstance(int value)
        {
            return new ProductMoleculeCouple(value);
        }
    }
}
