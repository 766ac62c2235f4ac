/*
 * Holds a native Specialist handle and frees it with Specialist_release, from Dispose or, while
 * the handle is still nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Specialist : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void Specialist_release(int instance);

        internal Specialist(int pointer) : base(pointer)
        {
        }

        ~Specialist()
        {
            if (_pointer != 0)
            {
                Specialist_release(_pointer);
            }
        }

        public void Dispose()
        {
            Specialist_release(_pointer);
            // Zeroing the handle lets the finalizer skip a second release.
            _pointer = 0;
        }
    }
}
