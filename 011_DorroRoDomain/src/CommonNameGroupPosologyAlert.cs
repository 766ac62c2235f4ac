/*
 * Owns the handle of a native posology-alert object and gives it back through the native release
 * function, either from Dispose or from the finalizer while the handle is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupPosologyAlert : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupPosologyAlert_release(int instance);

        internal CommonNameGroupPosologyAlert(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupPosologyAlert()
        {
            if (_pointer != 0)
            {
                CommonNameGroupPosologyAlert_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupPosologyAlert_release(_pointer);
            _pointer = 0;
        }
    }
}
