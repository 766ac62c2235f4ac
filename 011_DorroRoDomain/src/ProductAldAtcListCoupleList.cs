/*
 * Typed list over native ProductAldAtcListCouple items. The constructor passes the native getItem,
 * getCount and release functions to the base class, and GetInstance wraps each raw item handle in
 * a new ProductAldAtcListCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductAldAtcListCoupleList : AbstractDalverexList<ProductAldAtcListCouple>
    {
        [DllImport("dorroro.dll")]
		internal static extern int ProductAldAtcListCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
		internal static extern int ProductAldAtcListCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
		internal static extern void ProductAldAtcListCoupleList_release(int list);

        internal ProductAldAtcListCoupleList(int pointer) : base(pointer, ProductAldAtcListCoupleList_getItem, ProductAldAtcListCoupleList_getCount, ProductAldAtcListCoupleList_release)
        {

        }

        internal override ProductAldAtcListCouple GetInstance(int value)
        {
            return new ProductAldAtcListCouple(value);
        }
    }
}
