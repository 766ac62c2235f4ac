/*
 * Presents a native list of CommonNameGroupAllergyCouple through AbstractDalverexList, whose
 * constructor receives the three native list functions: getItem, getCount and release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupAllergyCouple.
    /// </summary>
    public class CommonNameGroupAllergyCoupleList : AbstractDalverexList<CommonNameGroupAllergyCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupAllergyCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupAllergyCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupAllergyCoupleList_release(int list);

        internal CommonNameGroupAllergyCoupleList(int pointer) : base(pointer, CommonNameGroupAllergyCoupleList_getItem, CommonNameGroupAllergyCoupleList_getCount, CommonNameGroupAllergyCoupleList_release)
        {
        }

        /// <summary>
        /// Wraps the handle in a new CommonNameGroupAllergyCouple, which owns it from then on. That
        /// object's Dispose or finalizer calls the native release for the item.
        /// </summary>
        internal override CommonNameGroupAllergyCouple GetInstance(int value)
        {
            return new CommonNameGroupAllergyCouple(value);
        }
    }
}
