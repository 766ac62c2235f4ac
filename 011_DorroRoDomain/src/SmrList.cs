/*
 * Presents a native list of Smr: the base list receives this type's native item, count and release
 * calls, and each raw item value is wrapped as an Smr.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Smr.
    /// </summary>
    public class SmrList : AbstractDalverexList<Smr>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SmrList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int SmrList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void SmrList_release(int list);

        /// <summary>
        /// The handle and the native calls pass to the base unchanged.
        /// </summary>
        internal SmrList(int pointer) : base(pointer, SmrList_getItem, SmrList_getCount, SmrList_release)
        {
        }

        /// <summary>
        /// Makes a new Smr per call.
        /// </summary>
        internal override Smr GetInstance(int value)
        {
            return new Smr(value);
        }
    }
}
