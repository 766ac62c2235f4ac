/*
 * Wraps one native composition object by its handle. Dispose releases the handle and clears it,
 * and the finalizer releases it only when Dispose has not already cleared it.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupComposition : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupComposition_release(int instance);

        internal CommonNameGroupComposition(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupComposition()
        {
            if (_pointer != 0)
            {
                CommonNameGroupComposition_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupComposition_release(_pointer);
            _pointer = 0;
        }
    }
}
