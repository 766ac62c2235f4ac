/*
 * Holds a native ProductRangePackCouple handle and frees it through
 * ProductRangePackCouple_release, called by Dispose or, while the handle is still nonzero, by the
 * finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRangePackCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void ProductRangePackCouple_release(int instance);

        internal ProductRangePackCouple(int pointer) : base(pointer)
        {
        }

        ~ProductRangePackCouple()
        {
            if (_pointer != 0)
            {
                ProductRangePackCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductRangePackCouple_release(_pointer);
            // Clearing the handle here lets the finalizer's nonzero check skip releasing it again.
            _pointer = 0;
        }
    }
}
