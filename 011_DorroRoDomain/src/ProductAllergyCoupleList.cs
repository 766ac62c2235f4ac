/*
 * Typed list over native ProductAllergyCouple items. The constructor supplies the base class with
 * the native item lookup, count and release functions, and GetInstance wraps each raw item handle
 * in a new ProductAllergyCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductAllergyCoupleList : AbstractDalverexList<ProductAllergyCouple>
    {
        [DllImport("dorroro.dll")]
		internal static extern int ProductAllergyCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
		internal static extern int ProductAllergyCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
		internal static extern void ProductAllergyCoupleList_release(int list);

        internal ProductAllergyCoupleList(int pointer) : base(pointer, ProductAllergyCoupleList_getItem, ProductAllergyCoupleList_getCount, ProductAllergyCoupleList_release)
        {

        }

        internal override ProductAllergyCouple GetInstance(int value)
        {
            return new ProductAllergyCouple(value);
        }
    }
}
