/*
 * Holds a native indication object's handle for as long as the bean lives, releasing it on Dispose
 * or, if still nonzero, in the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupIndication : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupIndication_release(int instance);

        internal CommonNameGroupIndication(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupIndication()
        {
            if (_pointer != 0)
            {
                // Skipped after Dispose, which leaves the handle at zero.
                CommonNameGroupIndication_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupIndication_release(_pointer);
            _pointer = 0;
        }
    }
}
