/*
 * Presents a native list of BiosimilarGroupProductTypeCouple records. The list handle and the
 * native getItem, getCount and release calls are handed to the generic base class.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class BiosimilarGroupProductTypeCoupleList : AbstractDalverexList<BiosimilarGroupProductTypeCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int BiosimilarGroupProductTypeCoupleList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int BiosimilarGroupProductTypeCoupleList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void BiosimilarGroupProductTypeCoupleList_release(int list);

        internal BiosimilarGroupProductTypeCoupleList(int pointer)
            : base(pointer, BiosimilarGroupProductTypeCoupleList_getItem, BiosimilarGroupProductTypeCoupleList_getCount, BiosimilarGroupProductTypeCoupleList_release) { }

        /// <summary>
        /// Each item handle is wrapped in a new couple object, whose own getters then resolve the
        /// group and type natively.
        /// </summary>
        override internal BiosimilarGroupProductTypeCouple GetInstance(int value)
        {
            return new BiosimilarGroupProductTypeCouple(value);
        }
    }
}
