/*
 * Adapts a native Lppr list to the generic list base by passing it the item, count and release
 * exports, and GetInstance wraps each item handle in a new Lppr.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Lppr.
    /// </summary>
    public class LpprList : AbstractDalverexList<Lppr>
    {
        [DllImport("dorroro.dll")]
        internal static extern int LpprList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int LpprList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void LpprList_release(int list);

        internal LpprList(int pointer) : base(pointer, LpprList_getItem, LpprList_getCount, LpprList_release)
        {
        }

        internal override Lppr GetInstance(int value)
        {
            return new Lppr(value);
        }
    }
}
