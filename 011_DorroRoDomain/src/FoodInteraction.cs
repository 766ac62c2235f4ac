/*
 * Wraps a native food interaction through an int handle. Name is copied out of the library's ANSI
 * string on every read, so repeated reads give separate managed strings.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class FoodInteraction : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr FoodInteraction_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void FoodInteraction_release(int instance);

        internal FoodInteraction(int pointer) : base(pointer)
        {
        }

        ~FoodInteraction()
        {
            if (_pointer != 0)
            {
                FoodInteraction_release(_pointer);
            }
        }

        public void Dispose()
        {
            FoodInteraction_release(_pointer);
            _pointer = 0;
        }

        public string Name
        {
            get
            {
                // PtrToStringAnsi returns null for a zero pointer, so a missing name reaches
                // callers as null.
                return Marshal.PtrToStringAnsi(FoodInteraction_getName(_pointer));
            }
        }
    }
}
