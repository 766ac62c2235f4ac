/*
 * Holds a native UcdFull handle and frees it with UcdFull_release, from Dispose or, while the
 * handle is still nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class UcdFull : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void UcdFull_release(int instance);

        internal UcdFull(int pointer) : base(pointer)
        {
        }

        ~UcdFull()
        {
            if (_pointer != 0)
            {
                UcdFull_release(_pointer);
            }
        }

        public void Dispose()
        {
            UcdFull_release(_pointer);
            // Once the handle is zero, the finalizer skips a second release.
            _pointer = 0;
        }
    }
}
