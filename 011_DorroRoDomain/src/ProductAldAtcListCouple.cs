/*
 * Pairs a native product with its AldAtc list, both fetched from dorroro.dll through this object's
 * handle on each read. Dispose releases and zeroes the handle, and the finalizer releases only a
 * handle that is still nonzero.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductAldAtcListCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
		internal static extern int ProductAldAtcListCouple_getAldAtcList(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int ProductAldAtcListCouple_getProduct(int instance);

        [DllImport("dorroro.dll")]
		internal static extern void ProductAldAtcListCouple_release(int list);

        internal ProductAldAtcListCouple(int pointer) : base(pointer)
        {

        }

        ~ProductAldAtcListCouple()
        {
            if (_pointer != 0)
            {
                ProductAldAtcListCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductAldAtcListCouple_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Wraps whatever handle comes back with no zero check, whereas Product below maps a zero
        /// handle to null and otherwise builds a new Product per read.
        /// </summary>
        public AldAtcList AldAtcList
        {
            get
            {
                return new AldAtcList(ProductAldAtcListCouple_getAldAtcList(_pointer));
            }
        }

        public Product Product
        {
            get
            {
                int value = ProductAldAtcListCouple_getProduct(_pointer);
                if(value != 0)
                {
                    return new Product(value);
                }
                return null;
            }
        }
    }
}
