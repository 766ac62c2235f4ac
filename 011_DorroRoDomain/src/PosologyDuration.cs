/*
 * Wraps a native duration handle and reads one integer value from it. The handle is released by
 * Dispose, or by the finalizer if Dispose was not called.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PosologyDuration : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int PosologyDuration_getValue(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyDuration_release(int instance);

        internal PosologyDuration(int pointer) : base(pointer)
        {
        }

        ~PosologyDuration()
        {
            if (_pointer != 0)
            {
                PosologyDuration_release(_pointer);
            }
        }

        public void Dispose()
        {
            // Zeroing _pointer after the release makes the finalizer's check skip that handle.
            PosologyDuration_release(_pointer);
            _pointer = 0;
        }

        public int Value
        {
            get
            {
                // Calls native code on every read and does no caching, so the value reflects
                // whatever the native object holds at that moment.
                return PosologyDuration_getValue(_pointer);
            }
        }
    }
}
