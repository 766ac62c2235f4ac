/*
 * Holds a native indication handle; this wrapper exposes no readable fields. Dispose releases the
 * handle and sets it to zero, so the finalizer, which checks for zero, does not release it again.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Indication : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void Indication_release(int instance);

        internal Indication(int pointer) : base(pointer)
        {
        }

        ~Indication()
        {
            if (_pointer != 0)
            {
                Indication_release(_pointer);
            }
        }

        public void Dispose()
        {
            Indication_release(_pointer);
            _pointer = 0;
        }
    }
}
