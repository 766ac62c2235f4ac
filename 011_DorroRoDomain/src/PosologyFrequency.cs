/*
 * Wraps a native frequency handle and reads its type code. The handle is released by Dispose, or
 * by the finalizer when Dispose was not called.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PosologyFrequency : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern PosologyFrequencyType PosologyFrequency_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyFrequency_release(int instance);

        internal PosologyFrequency(int pointer) : base(pointer)
        {
        }

        ~PosologyFrequency()
        {
            if (_pointer != 0)
            {
                PosologyFrequency_release(_pointer);
            }
        }

        public void Dispose()
        {
            // Clearing _pointer after the release keeps the finalizer from freeing the handle a
            // second time.
            PosologyFrequency_release(_pointer);
            _pointer = 0;
        }

        public PosologyFrequencyType Type
        {
            get
            {
                // The enum comes straight from the native return value. A code with no named
                // member is still passed through as its number.
                return PosologyFrequency_getType(_pointer);
            }
        }
    }
}
