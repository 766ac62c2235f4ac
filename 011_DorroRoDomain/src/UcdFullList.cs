/*
 * Presents a native list of UcdFull: this type's native item, count and release calls go to the
 * base list, and raw item values become UcdFull wrappers.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of UcdFull.
    /// </summary>
    public class UcdFullList : AbstractDalverexList<UcdFull>
    {
        [DllImport("dorroro.dll")]
        internal static extern int UcdFullList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int UcdFullList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void UcdFullList_release(int list);

        /// <summary>
        /// The handle and the native calls pass to the base unchanged.
        /// </summary>
        internal UcdFullList(int pointer) : base(pointer, UcdFullList_getItem, UcdFullList_getCount, UcdFullList_release)
        {
        }

        /// <summary>
        /// Makes a new UcdFull on each call.
        /// </summary>
        internal override UcdFull GetInstance(int value)
        {
            return new UcdFull(value);
        }
    }
}
