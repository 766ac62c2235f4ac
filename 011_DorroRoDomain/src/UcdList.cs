/*
 * Presents a native list of Ucd: the base list gets this type's native item, count and release
 * calls, and raw item values become Ucd wrappers.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Ucd.
    /// </summary>
    public class UcdList : AbstractDalverexList<Ucd>
    {
        [DllImport("dorroro.dll")]
        internal static extern int UcdList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int UcdList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void UcdList_release(int list);

        /// <summary>
        /// The handle and the native calls pass to the base unchanged.
        /// </summary>
        internal UcdList(int pointer) : base(pointer, UcdList_getItem, UcdList_getCount, UcdList_release)
        {
        }

        /// <summary>
        /// Makes a new Ucd per call.
        /// </summary>
        internal override Ucd GetInstance(int value)
        {
            return new Ucd(value);
        }
    }
}
