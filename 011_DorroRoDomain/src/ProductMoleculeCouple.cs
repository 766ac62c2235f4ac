/*
 * Owns one native product-molecule handle and reads nothing from it. The handle is freed by
 * Dispose, or by the finalizer when Dispose was never called.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductMoleculeCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void ProductMoleculeCouple_release(int instance);

        internal ProductMoleculeCouple(int pointer) : base(pointer)
        {
        }

        ~ProductMoleculeCouple()
        {
            if (_pointer != 0)
            {
                ProductMoleculeCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductMoleculeCouple_release(_pointer);
            _pointer = 0;
        }
    }
}
