/*
 * Typed list of native products. The base class receives the native item, count and release
 * functions, and GetInstance wraps each item handle in a new Product.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductList : AbstractDalverexList<Product>
    {
        [DllImport("dorroro.dll")]
		internal static extern int ProductList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
		internal static extern int ProductList_getCount(int list);

        [DllImport("dorroro.dll")]
		internal static extern void ProductList_release(int list);

        internal ProductList(int pointer) : base(pointer, ProductList_getItem, ProductList_getCount, ProductList_release)
        {

        }

        internal override Product GetInstance(int value)
        {
            return new Product(value);
        }
    }
}
