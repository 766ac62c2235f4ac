/*
 * Typed list over native ProductBiosimilarTypeCouple items. The constructor hands the base class
 * the native getItem, getCount and release functions, and GetInstance wraps each raw item handle
 * in a new ProductBiosimilarTypeCouple on every call.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductBiosimilarTypeCoupleList : AbstractDalverexList<ProductBiosimilarTypeCouple>
    {
        [DllImport("dorroro.dll")]
		internal static extern int ProductBiosimilarTypeCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
		internal static extern int ProductBiosimilarTypeCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
		internal static extern void ProductBiosimilarTypeCoupleList_release(int list);

        internal ProductBiosimilarTypeCoupleList(int pointer) : base(pointer, ProductBiosimilarTypeCoupleList_getItem, ProductBiosimilarTypeCoupleList_getCount, ProductBiosimilarTypeCoupleList_release)
        {

        }

        internal override ProductBiosimilarTypeCouple GetInstance(int value)
        {
            return new ProductBiosimilarTypeCouple(value);
        }
    }
}
