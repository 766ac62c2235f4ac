/*
 * Typed list whose items are ProductContraIndicationEppList objects, each of which holds two
 * native lists. The constructor supplies the base class with the native item, count and release
 * functions, and GetInstance wraps an item handle in a new wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductContraIndicationEppListList : AbstractDalverexList<ProductContraIndicationEppList>
    {
        [DllImport("dorroro.dll")]
		internal static extern int ProductContraIndicationEppListList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
		internal static extern int ProductContraIndicationEppListList_getCount(int list);

        [DllImport("dorroro.dll")]
		internal static extern void ProductContraIndicationEppListList_release(int list);

        internal ProductContraIndicationEppListList(int pointer) : base(pointer, ProductContraIndicationEppListList_getItem, ProductContraIndicationEppListList_getCount, ProductContraIndicationEppListList_release)
        {

        }

        internal override ProductContraIndicationEppList GetInstance(int value)
        {
            return new ProductContraIndicationEppList(value);
        }
    }
}
