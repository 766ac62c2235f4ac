/*
 * Presents a native list of UcdPosologyUnit by giving the base list this type's native item, count
 * and release calls and wrapping each raw item value.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of UcdPosologyUnit.
    /// </summary>
    public class UcdPosologyUnitList : AbstractDalverexList<UcdPosologyUnit>
    {
        [DllImport("dorroro.dll")]
        internal static extern int UcdPosologyUnitList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int UcdPosologyUnitList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void UcdPosologyUnitList_release(int list);

        /// <summary>
        /// The three DllImport methods become the base constructor's delegates, and the list handle
        /// is passed as received.
        /// </summary>
        internal UcdPosologyUnitList(int pointer) : base(pointer, UcdPosologyUnitList_getItem, UcdPosologyUnitList_getCount, UcdPosologyUnitList_release)
        {
        }

        /// <summary>
        /// Each call returns a new UcdPosologyUnit around the raw value.
        /// </summary>
        internal override UcdPosologyUnit GetInstance(int value)
        {
            return new UcdPosologyUnit(value);
        }
    }
}
