/*
 * Wraps a native link between a product and a side effect, held as an integer handle in _pointer,
 * together with the native list that holds such links. Frequency and Id go straight to the native
 * getters. Product and SideEffect turn a non-zero handle into a new wrapper and turn 0 into null.
 * The handle is freed either by Dispose, which then zeroes it, or by the finalizer while it is
 * still non-zero. The list class hands its native item, count and release functions to its generic
 * base.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductSideEffect : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern Frequency ProductSideEffect_getFrequency(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ProductSideEffect_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ProductSideEffect_getProduct(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ProductSideEffect_getSideEffect(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ProductSideEffect_release(int list);

        internal ProductSideEffect(int pointer) : base(pointer)
        {
        }

        ~ProductSideEffect()
        {
            // Skipped after Dispose has set _pointer to 0, so that the same handle is not released
            // a second time.
            if (_pointer != 0)
            {
                ProductSideEffect_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductSideEffect_release(_pointer);
            // The finalizer's zero check depends on this reset.
            _pointer = 0;
        }

        public Frequency Frequency
        {
            get
            {
                // The enum value comes directly from the native return with no conversion.
                return ProductSideEffect_getFrequency(_pointer);
            }
        }
        public int Id
        {
            get
            {
                return ProductSideEffect_getId(_pointer);
            }
        }
        public Product Product
        {
            get
            {
                int p = ProductSideEffect_getProduct(_pointer);
                // Each read builds a new Product wrapper around the returned handle.
                if (p != 0)
                {
                    return new Product(p);
                }
                return null;
            }
        }
        public SideEffect SideEffect
        {
            get
            {
                int p = ProductSideEffect_getSideEffect(_pointer);
                if (p != 0)
                {
                    return new SideEffect(p);
                }
                return null;
            }
        }
    }

    public class ProductSideEffectList : AbstractDalverexList<ProductSideEffect>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductSideEffectList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ProductSideEffectList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ProductSideEffectList_release(int list);

        internal ProductSideEffectList(int pointer) : base(pointer, ProductSideEffectList_getItem, ProductSideEffectList_getCount, ProductSideEffectList_release)
        {
        }

        /// <summary>
        /// Turns a raw item handle into a ProductSideEffect wrapper.
        /// </summary>
        internal override ProductSideEffect GetInstance(int value)
        {
            return new ProductSideEffect(value);
        }
    }
}
