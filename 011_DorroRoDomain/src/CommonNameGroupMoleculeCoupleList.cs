/*
 * Enumerates a native molecule-couple list. Enumeration reads Count once, then reads each index
 * from 0 to Count minus 1 through getItem, and GetInstance wraps every returned handle in a bean.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupMoleculeCouple.
    /// </summary>
    public class CommonNameGroupMoleculeCoupleList : AbstractDalverexList<CommonNameGroupMoleculeCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupMoleculeCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupMoleculeCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupMoleculeCoupleList_release(int list);

        /// <summary>
        /// Because the base class reads through these functions on every access, each read reflects
        /// the native list at that moment.
        /// </summary>
        internal CommonNameGroupMoleculeCoupleList(int pointer) : base(pointer, CommonNameGroupMoleculeCoupleList_getItem, CommonNameGroupMoleculeCoupleList_getCount, CommonNameGroupMoleculeCoupleList_release)
        {
        }

        internal override CommonNameGroupMoleculeCouple GetInstance(int value)
        {
            return new CommonNameGroupMoleculeCouple(value);
        }
    }
}
