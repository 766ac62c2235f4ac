/*
 * Holds a native TypedIndication handle and frees it with TypedIndication_release, from Dispose
 * or, while the handle is still nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class TypedIndication : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void TypedIndication_release(int instance);

        internal TypedIndication(int pointer) : base(pointer)
        {
        }

        ~TypedIndication()
        {
            if (_pointer != 0)
            {
                TypedIndication_release(_pointer);
            }
        }

        public void Dispose()
        {
            TypedIndication_release(_pointer);
            // Zeroing the handle keeps the finalizer from releasing it again.
            _pointer = 0;
        }
    }
}
