/*
 * Bean over one native molecule-couple handle. The handle is released by Dispose, which clears it,
 * or by the finalizer if it was never cleared.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupMoleculeCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupMoleculeCouple_release(int instance);

        internal CommonNameGroupMoleculeCouple(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupMoleculeCouple()
        {
            if (_pointer != 0)
            {
                CommonNameGroupMoleculeCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupMoleculeCouple_release(_pointer);
            // The finalizer tests this cleared handle before releasing.
            _pointer = 0;
        }
    }
}
