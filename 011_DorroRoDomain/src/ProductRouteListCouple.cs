/*
 * Holds a native ProductRouteListCouple handle and frees it with ProductRouteListCouple_release,
 * from Dispose or, while the handle is nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRouteListCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void ProductRouteListCouple_release(int instance);

        internal ProductRouteListCouple(int pointer) : base(pointer)
        {
        }

        ~ProductRouteListCouple()
        {
            if (_pointer != 0)
            {
                ProductRouteListCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductRouteListCouple_release(_pointer);
            // Zeroing here keeps the finalizer from releasing the same handle again.
            _pointer = 0;
        }
    }
}
