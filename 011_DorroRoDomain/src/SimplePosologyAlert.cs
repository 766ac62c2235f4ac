/*
 * Holds a native SimplePosologyAlert handle and frees it with SimplePosologyAlert_release, from
 * Dispose or, while the handle is still nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class SimplePosologyAlert : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void SimplePosologyAlert_release(int instance);

        internal SimplePosologyAlert(int pointer) : base(pointer)
        {
        }

        ~SimplePosologyAlert()
        {
            if (_pointer != 0)
            {
                SimplePosologyAlert_release(_pointer);
            }
        }

        public void Dispose()
        {
            SimplePosologyAlert_release(_pointer);
            // After this, the finalizer's nonzero check skips releasing the handle again.
            _pointer = 0;
        }
    }
}
