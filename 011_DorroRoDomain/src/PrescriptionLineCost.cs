/*
 * Owns one native handle for a line cost and exposes no data from it. Dispose or the finalizer
 * releases the handle, and the zeroed _pointer stops a second release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PrescriptionLineCost : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void PrescriptionLineCost_release(int instance);

        internal PrescriptionLineCost(int pointer) : base(pointer)
        {
        }

        ~PrescriptionLineCost()
        {
            if (_pointer != 0)
            {
                PrescriptionLineCost_release(_pointer);
            }
        }

        public void Dispose()
        {
            PrescriptionLineCost_release(_pointer);
            _pointer = 0;
        }
    }
}
