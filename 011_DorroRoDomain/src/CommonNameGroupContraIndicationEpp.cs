/*
 * Wraps a native CommonNameGroupContraIndicationEpp object: the constructor stores its handle, and
 * release is called from Dispose or, for a handle still nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupContraIndicationEpp : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupContraIndicationEpp_release(int instance);

        internal CommonNameGroupContraIndicationEpp(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupContraIndicationEpp()
        {
            if (_pointer != 0)
            {
                CommonNameGroupContraIndicationEpp_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupContraIndicationEpp_release(_pointer);
            // After this line the finalizer finds zero and does nothing.
            _pointer = 0;
        }
    }
}
