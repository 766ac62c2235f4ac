/*
 * Holds a native Tag handle and frees it with Tag_release, from Dispose or, while the handle is
 * still nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Tag : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void Tag_release(int instance);

        internal Tag(int pointer) : base(pointer)
        {
        }

        ~Tag()
        {
            if (_pointer != 0)
            {
                Tag_release(_pointer);
            }
        }

        public void Dispose()
        {
            Tag_release(_pointer);
            // Once the handle is zero, the finalizer skips the release.
            _pointer = 0;
        }
    }
}
