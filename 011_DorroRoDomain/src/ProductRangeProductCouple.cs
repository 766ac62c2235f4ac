/*
 * Holds a native ProductRangeProductCouple handle and frees it with
 * ProductRangeProductCouple_release, from Dispose or, while the handle is still nonzero, from the
 * finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRangeProductCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void ProductRangeProductCouple_release(int instance);

        internal ProductRangeProductCouple(int pointer) : base(pointer)
        {
        }

        ~ProductRangeProductCouple()
        {
            if (_pointer != 0)
            {
                ProductRangeProductCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductRangeProductCouple_release(_pointer);
            // With the handle zeroed, the finalizer's check prevents a later release of the same
            // handle.
            _pointer = 0;
        }
    }
}
