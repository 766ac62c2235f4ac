/*
 * Owns one native handle and exposes no data from it. Its only job is to release that handle,
 * through Dispose or, failing that, through the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackageReimbursementCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void PackageReimbursementCouple_release(int instance);

        internal PackageReimbursementCouple(int pointer) : base(pointer)
        {
        }

        ~PackageReimbursementCouple()
        {
            if (_pointer != 0)
            {
                PackageReimbursementCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            // Zeroing _pointer right after the release keeps the finalizer from releasing the
            // handle again.
            PackageReimbursementCouple_release(_pointer);
            _pointer = 0;
        }
    }
}
