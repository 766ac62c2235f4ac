/*
 * Owns one native product handle and reads nothing from it. The handle is freed by Dispose, or by
 * the finalizer when Dispose never ran.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductFull : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void ProductFull_release(int instance);

        internal ProductFull(int pointer) : base(pointer)
        {
        }

        ~ProductFull()
        {
            if (_pointer != 0)
            {
                ProductFull_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductFull_release(_pointer);
            _pointer = 0;
        }
    }
}
