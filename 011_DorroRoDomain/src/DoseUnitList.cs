/*
 * Exposes a native list of dose unit codes as a managed list. The base class receives the native
 * item, count and release functions, and GetInstance turns each raw integer item into a DoseUnit.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of DoseUnit.
    /// </summary>
    public class DoseUnitList : AbstractDalverexList<DoseUnit>
    {
        [DllImport("dorroro.dll")]
        internal static extern int DoseUnitList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int DoseUnitList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void DoseUnitList_release(int list);

        /// <summary>
        /// Hands the pointer and the three native functions to the base class, which reads items
        /// and counts through them.
        /// </summary>
        internal DoseUnitList(int pointer) : base(pointer, DoseUnitList_getItem, DoseUnitList_getCount, DoseUnitList_release)
        {
        }

        /// <summary>
        /// Casts without checking. DoseUnit names no members, so an item 7, for example, comes back
        /// as (DoseUnit)7.
        /// </summary>
        internal override DoseUnit GetInstance(int value)
        {
            return (DoseUnit)value;
        }
    }
}
