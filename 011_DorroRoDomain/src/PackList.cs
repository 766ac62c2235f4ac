/*
 * Exposes a native list of Pack handles as a managed list. The base class receives the three
 * dorroro.dll entry points that read one item by index, read the item count and release the list.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Pack.
    /// </summary>
    public class PackList : AbstractDalverexList<Pack>
    {
        [DllImport("dorroro.dll")]
        internal static extern int PackList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PackList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PackList_release(int list);

        /// <summary>
        /// The pointer is the native list handle, and the three delegates are passed in the order
        /// item, count, release.
        /// </summary>
        internal PackList(int pointer) : base(pointer, PackList_getItem, PackList_getCount, PackList_release)
        {
        }

        /// <summary>
        /// Wraps one item handle in a new Pack. No zero check is made here, so a zero handle still
        /// yields a Pack object.
        /// </summary>
        internal override Pack GetInstance(int value)
        {
            return new Pack(value);
        }
    }
}
