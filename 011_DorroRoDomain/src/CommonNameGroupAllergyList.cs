/*
 * Presents a native list of allergy entries as an enumerable: the base class reads the count and
 * the item handles through the imported functions on every access, and GetInstance turns each item
 * handle into a bean.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupAllergy.
    /// </summary>
    public class CommonNameGroupAllergyList : AbstractDalverexList<CommonNameGroupAllergy>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupAllergyList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupAllergyList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupAllergyList_release(int list);

        internal CommonNameGroupAllergyList(int pointer) : base(pointer, CommonNameGroupAllergyList_getItem, CommonNameGroupAllergyList_getCount, CommonNameGroupAllergyList_release)
        {
        }

        internal override CommonNameGroupAllergy GetInstance(int value)
        {
            // Runs on each indexer read, so reading the same index twice yields two separate
            // wrappers.
            return new CommonNameGroupAllergy(value);
        }
    }
}
