/*
 * Holds a native SummarizedAlert handle and frees it with SummarizedAlert_release, from Dispose
 * or, while the handle is still nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class SummarizedAlert : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void SummarizedAlert_release(int instance);

        internal SummarizedAlert(int pointer) : base(pointer)
        {
        }

        ~SummarizedAlert()
        {
            if (_pointer != 0)
            {
                SummarizedAlert_release(_pointer);
            }
        }

        public void Dispose()
        {
            SummarizedAlert_release(_pointer);
            // Zeroing the handle makes the finalizer skip releasing it again.
            _pointer = 0;
        }
    }
}
