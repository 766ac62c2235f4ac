/*
 * Wraps a native price range by handle and reads its minimum and maximum as floats from
 * dorroro.dll on each access. The finalizer releases a nonzero handle. Dispose releases it
 * immediately and zeroes the handle, so the finalizer then does nothing.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PriceRange : DalverexBean
    {
        [DllImport("dorroro.dll")]
		internal static extern float PriceRange_getMaxPrice(int instance);

        [DllImport("dorroro.dll")]
		internal static extern float PriceRange_getMinPrice(int instance);

        [DllImport("dorroro.dll")]
		internal static extern void PriceRange_release(int list);

        internal PriceRange(int pointer) : base(pointer)
        {

        }

        ~PriceRange()
        {
            if (_pointer != 0)
            {
                PriceRange_release(_pointer);
            }
        }

        public void Dispose()
        {
            PriceRange_release(_pointer);
            _pointer = 0;
        }

        public float MaxPrice
        {
            get
            {
                return PriceRange_getMaxPrice(_pointer);
            }
        }

        public float MinPrice
        {
            get
            {
                return PriceRange_getMinPrice(_pointer);
            }
        }
    }
}
