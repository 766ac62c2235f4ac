/*
 * Exposes a native list of PackageLpprCouple handles as a managed list. The base class receives
 * the dorroro.dll functions for indexed access, count and release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of PackageLpprCouple.
    /// </summary>
    public class PackageLpprCoupleList : AbstractDalverexList<PackageLpprCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int PackageLpprCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PackageLpprCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PackageLpprCoupleList_release(int list);

        /// <summary>
        /// The list handle and the three native entry points go to the base class in the order
        /// item, count, release.
        /// </summary>
        internal PackageLpprCoupleList(int pointer) : base(pointer, PackageLpprCoupleList_getItem, PackageLpprCoupleList_getCount, PackageLpprCoupleList_release)
        {
        }

        /// <summary>
        /// Each item handle becomes a new PackageLpprCouple, which releases that handle through its
        /// own Dispose or finalizer.
        /// </summary>
        internal override PackageLpprCouple GetInstance(int value)
        {
            return new PackageLpprCouple(value);
        }
    }
}
