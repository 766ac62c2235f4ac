/*
 * Wraps a native object that pairs a product with its typed indications, together with a native
 * list of such objects, all addressed by integer handles. Product returns null for a 0 handle.
 * TypedIndicationList wraps whatever handle the native getter returns, without that check. Dispose
 * releases the handle and zeroes it, and the finalizer releases it only while it is still
 * non-zero.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductTypedIndication : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductTypedIndication_getProduct(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ProductTypedIndication_getTypedIndicationList(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ProductTypedIndication_release(int list);

        internal ProductTypedIndication(int pointer) : base(pointer)
        {
        }

        ~ProductTypedIndication()
        {
            if (_pointer != 0)
            {
                // Runs only if Dispose has not already zeroed the handle.
                ProductTypedIndication_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductTypedIndication_release(_pointer);
            // Reset so that the finalizer later skips its own release.
            _pointer = 0;
        }

        public Product Product
        {
            get
            {
                int p = ProductTypedIndication_getProduct(_pointer);
                if (p != 0)
                {
                    return new Product(p);
                }
                return null;
            }
        }
        public TypedIndicationList TypedIndicationList
        {
            get
            {
                // Each read creates a new list wrapper over the returned handle. No zero check is
                // made here, unlike in Product above.
                return new TypedIndicationList(ProductTypedIndication_getTypedIndicationList(_pointer));
            }
        }
    }

    public class ProductTypedIndicationList : AbstractDalverexList<ProductTypedIndication>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductTypedIndicationList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductTypedIndicationList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductTypedIndicationList_release(int list);

        /// <summary>
        /// Passes the native item, count and release functions to the generic list base.
        /// </summary>
        internal ProductTypedIndicationList(int pointer) : base(pointer, ProductTypedIndicationList_getItem, ProductTypedIndicationList_getCount, ProductTypedIndicationList_release)
        {
        }

        /// <summary>
        /// Turns a raw item handle into a ProductTypedIndication wrapper.
        /// </summary>
        internal override ProductTypedIndication GetInstance(int value)
        {
            return new ProductTypedIndication(value);
        }
    }
}
