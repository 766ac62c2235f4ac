/*
 * Exposes a native list of PrecautionEppCouple handles as a managed list. The base class receives
 * the dorroro.dll item, count and release functions.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of PrecautionEppCouple.
    /// </summary>
    public class PrecautionEppCoupleList : AbstractDalverexList<PrecautionEppCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int PrecautionEppCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PrecautionEppCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PrecautionEppCoupleList_release(int list);

        /// <summary>
        /// The three native functions and the list handle go to the base class in the order item,
        /// count, release.
        /// </summary>
        internal PrecautionEppCoupleList(int pointer) : base(pointer, PrecautionEppCoupleList_getItem, PrecautionEppCoupleList_getCount, PrecautionEppCoupleList_release)
        {
        }

        /// <summary>
        /// Wraps one item handle in a new PrecautionEppCouple without checking it for zero.
        /// </summary>
        internal override PrecautionEppCouple GetInstance(int value)
        {
            return new PrecautionEppCouple(value);
        }
    }
}
