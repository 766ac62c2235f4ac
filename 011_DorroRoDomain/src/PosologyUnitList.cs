/*
 * Exposes a native list of PosologyUnit handles as a managed list. The base class receives the
 * dorroro.dll item, count and release functions.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of PosologyUnit.
    /// </summary>
    public class PosologyUnitList : AbstractDalverexList<PosologyUnit>
    {
        [DllImport("dorroro.dll")]
        internal static extern int PosologyUnitList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PosologyUnitList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyUnitList_release(int list);

        internal PosologyUnitList(int pointer) : base(pointer, PosologyUnitList_getItem, PosologyUnitList_getCount, PosologyUnitList_release)
        {
        }

        /// <summary>
        /// Each item handle becomes a new PosologyUnit, and no zero check is made here.
        /// </summary>
        internal override PosologyUnit GetInstance(int value)
        {
            return new PosologyUnit(value);
        }
    }
}
