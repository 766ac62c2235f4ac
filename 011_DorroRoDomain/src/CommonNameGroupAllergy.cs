/*
 * Holds a native CommonNameGroupAllergy handle and exposes no readable properties. Dispose
 * releases the handle and zeroes it, and the finalizer releases it only while it is nonzero, so a
 * disposed object is not released again when collected.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupAllergy : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupAllergy_release(int instance);

        internal CommonNameGroupAllergy(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupAllergy()
        {
            if (_pointer != 0)
            {
                CommonNameGroupAllergy_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupAllergy_release(_pointer);
            _pointer = 0;
        }
    }
}
