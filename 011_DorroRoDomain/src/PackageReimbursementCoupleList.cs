/*
 * Exposes a native list of PackageReimbursementCouple handles. The base class receives the
 * indexed-get, count and release functions from dorroro.dll.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of PackageReimbursementCouple.
    /// </summary>
    public class PackageReimbursementCoupleList : AbstractDalverexList<PackageReimbursementCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int PackageReimbursementCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PackageReimbursementCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PackageReimbursementCoupleList_release(int list);

        /// <summary>
        /// The three native functions go to the base class together with the list handle, in the
        /// order item, count, release.
        /// </summary>
        internal PackageReimbursementCoupleList(int pointer) : base(pointer, PackageReimbursementCoupleList_getItem, PackageReimbursementCoupleList_getCount, PackageReimbursementCoupleList_release)
        {
        }

        /// <summary>
        /// Wraps one item handle in a new PackageReimbursementCouple without checking it for zero.
        /// That wrapper later releases the handle on its own.
        /// </summary>
        internal override PackageReimbursementCouple GetInstance(int value)
        {
            return new PackageReimbursementCouple(value);
        }
    }
}
