/*
 * Holds a native SpecialistCenter handle and frees it with SpecialistCenter_release, from Dispose
 * or, while the handle is nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class SpecialistCenter : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void SpecialistCenter_release(int instance);

        internal SpecialistCenter(int pointer) : base(pointer)
        {
        }

        ~SpecialistCenter()
        {
            if (_pointer != 0)
            {
                SpecialistCenter_release(_pointer);
            }
        }

        public void Dispose()
        {
            SpecialistCenter_release(_pointer);
            // Once the handle is zero, the finalizer's check prevents releasing it again.
            _pointer = 0;
        }
    }
}
