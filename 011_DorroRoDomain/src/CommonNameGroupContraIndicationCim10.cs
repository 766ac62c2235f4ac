/*
 * Wraps a native CommonNameGroupContraIndicationCim10 object by its int handle, which only code in
 * this assembly can supply through the internal constructor, and frees it on Dispose or
 * finalization.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupContraIndicationCim10 : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupContraIndicationCim10_release(int instance);

        internal CommonNameGroupContraIndicationCim10(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupContraIndicationCim10()
        {
            if (_pointer != 0)
            {
                // Reached only while Dispose has not zeroed the handle.
                CommonNameGroupContraIndicationCim10_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupContraIndicationCim10_release(_pointer);
            _pointer = 0;
        }
    }
}
