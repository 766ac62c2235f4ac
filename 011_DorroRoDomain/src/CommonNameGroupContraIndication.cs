/*
 * Managed wrapper over a native contraindication handle. The handle is released either by an
 * explicit Dispose, which then sets it to zero, or by the finalizer when it is still nonzero at
 * collection.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupContraIndication : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupContraIndication_release(int instance);

        internal CommonNameGroupContraIndication(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupContraIndication()
        {
            if (_pointer != 0)
            {
                CommonNameGroupContraIndication_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupContraIndication_release(_pointer);
            _pointer = 0;
        }
    }
}
