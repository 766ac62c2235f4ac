/*
 * Wraps a native molecule-couples object. The handle is released either through Dispose, which
 * zeroes it afterwards, or by the finalizer if it is still nonzero when the bean is collected.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupMoleculeCouples : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupMoleculeCouples_release(int instance);

        internal CommonNameGroupMoleculeCouples(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupMoleculeCouples()
        {
            if (_pointer != 0)
            {
                CommonNameGroupMoleculeCouples_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupMoleculeCouples_release(_pointer);
            _pointer = 0;
        }
    }
}
