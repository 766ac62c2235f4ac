/*
 * Wraps a native typed-indication object by its handle. Dispose releases the handle and zeroes it,
 * while the finalizer releases it only if it is still nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupTypedIndication : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupTypedIndication_release(int instance);

        internal CommonNameGroupTypedIndication(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupTypedIndication()
        {
            if (_pointer != 0)
            {
                CommonNameGroupTypedIndication_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupTypedIndication_release(_pointer);
            _pointer = 0;
        }
    }
}
