/*
 * Managed bean for a native posology-route handle. The handle is released by Dispose, which then
 * zeroes it, or by the finalizer if it has not yet been zeroed.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupPosologyRoute : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupPosologyRoute_release(int instance);

        internal CommonNameGroupPosologyRoute(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupPosologyRoute()
        {
            if (_pointer != 0)
            {
                CommonNameGroupPosologyRoute_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupPosologyRoute_release(_pointer);
            _pointer = 0;
        }
    }
}
