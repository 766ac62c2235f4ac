/*
 * Holds a native ProductRange handle in the inherited _pointer. It passes the handle to
 * ProductRange_release from Dispose, or from the finalizer while the handle is still nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductRange : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void ProductRange_release(int instance);

        internal ProductRange(int pointer) : base(pointer)
        {
        }

        ~ProductRange()
        {
            if (_pointer != 0)
            {
                ProductRange_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductRange_release(_pointer);
            // Once the handle is zero, the finalizer's check skips a second release.
            _pointer = 0;
        }
    }
}
