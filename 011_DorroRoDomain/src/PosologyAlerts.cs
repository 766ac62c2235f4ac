/*
 * Owns one native handle and reads nothing from it. Dispose or the finalizer frees the handle, and
 * the zeroed _pointer stops a second release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PosologyAlerts : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void PosologyAlerts_release(int instance);

        internal PosologyAlerts(int pointer) : base(pointer)
        {
        }

        ~PosologyAlerts()
        {
            if (_pointer != 0)
            {
                PosologyAlerts_release(_pointer);
            }
        }

        public void Dispose()
        {
            PosologyAlerts_release(_pointer);
            _pointer = 0;
        }
    }
}
