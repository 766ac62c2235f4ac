/*
 * Owns one native handle of product indicators and exposes no data from it. Dispose or the
 * finalizer releases the handle, and the zeroed _pointer stops a second release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductIndicators : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void ProductIndicators_release(int instance);

        internal ProductIndicators(int pointer) : base(pointer)
        {
        }

        ~ProductIndicators()
        {
            if (_pointer != 0)
            {
                ProductIndicators_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductIndicators_release(_pointer);
            _pointer = 0;
        }
    }
}
