/*
 * Holds the int handle of a native allergy-couples object and frees it through the native release
 * function, either from Dispose or, while the handle is still set, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupAllergyCouples : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupAllergyCouples_release(int instance);

        internal CommonNameGroupAllergyCouples(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupAllergyCouples()
        {
            if (_pointer != 0)
            {
                CommonNameGroupAllergyCouples_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupAllergyCouples_release(_pointer);
            // Zeroing the handle makes the finalizer's nonzero check skip a second release.
            _pointer = 0;
        }
    }
}
