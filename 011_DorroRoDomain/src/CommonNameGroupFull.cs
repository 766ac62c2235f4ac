/*
 * Wraps a native CommonNameGroupFull object by its handle. Dispose frees the handle and zeroes it,
 * so the finalizer, which checks for zero, does not free it again.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupFull : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupFull_release(int instance);

        internal CommonNameGroupFull(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupFull()
        {
            if (_pointer != 0)
            {
                CommonNameGroupFull_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupFull_release(_pointer);
            _pointer = 0;
        }
    }
}
