/*
 * Pairs a native product with its biosimilar type value, both read from dorroro.dll through this
 * object's handle. The product comes back as a new Product wrapper, or null for a zero handle,
 * while the type is an enum passed through as returned. Dispose releases now and zeroes the
 * handle, and the finalizer releases only a nonzero handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductBiosimilarTypeCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
		internal static extern int ProductBiosimilarTypeCouple_getProduct(int instance);

        [DllImport("dorroro.dll")]
		internal static extern ProductBiosimilarType ProductBiosimilarTypeCouple_getProductBiosimilarType(int instance);

        [DllImport("dorroro.dll")]
		internal static extern void ProductBiosimilarTypeCouple_release(int list);

        internal ProductBiosimilarTypeCouple(int pointer) : base(pointer)
        {

        }

        ~ProductBiosimilarTypeCouple()
        {
            if (_pointer != 0)
            {
                ProductBiosimilarTypeCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductBiosimilarTypeCouple_release(_pointer);
            _pointer = 0;
        }

        public Product Product
        {
            get
            {
                int value = ProductBiosimilarTypeCouple_getProduct(_pointer);
                if(value != 0)
                {
                    return new Product(value);
                }
                return null;
            }
        }

        /// <summary>
        /// Enum value returned straight from the native call, with no zero-to-null mapping or range
        /// handling.
        /// </summary>
        public ProductBiosimilarType ProductBiosimilarType
        {
            get
            {
                return ProductBiosimilarTypeCouple_getProductBiosimilarType(_pointer);
            }
        }
    }
}
