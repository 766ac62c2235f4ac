/*
 * Holds a native CommonNameGroupAllergyCouple handle and exposes no properties. Dispose releases
 * the handle and sets it to zero, and the finalizer releases only a nonzero handle, so a handle
 * freed by Dispose is not freed again on collection.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupAllergyCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupAllergyCouple_release(int instance);

        internal CommonNameGroupAllergyCouple(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupAllergyCouple()
        {
            if (_pointer != 0)
            {
                CommonNameGroupAllergyCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupAllergyCouple_release(_pointer);
            _pointer = 0;
        }
    }
}
