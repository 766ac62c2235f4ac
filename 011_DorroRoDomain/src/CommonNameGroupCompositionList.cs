/*
 * Enumerable view of a native composition list. Count and the indexer call into the native side
 * each time, so each read sees the native list as it is at that moment, and each item handle
 * becomes a new bean.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupComposition.
    /// </summary>
    public class CommonNameGroupCompositionList : AbstractDalverexList<CommonNameGroupComposition>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupCompositionList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupCompositionList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupCompositionList_release(int list);

        /// <summary>
        /// Release is handed to the base class, which calls it only while the handle is nonzero.
        /// </summary>
        internal CommonNameGroupCompositionList(int pointer) : base(pointer, CommonNameGroupCompositionList_getItem, CommonNameGroupCompositionList_getCount, CommonNameGroupCompositionList_release)
        {
        }

        internal override CommonNameGroupComposition GetInstance(int value)
        {
            return new CommonNameGroupComposition(value);
        }
    }
}
