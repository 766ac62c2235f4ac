/*
 * Holds a native SummarizedDrug handle and frees it with SummarizedDrug_release, from Dispose or,
 * while the handle is still nonzero, from the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class SummarizedDrug : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void SummarizedDrug_release(int instance);

        internal SummarizedDrug(int pointer) : base(pointer)
        {
        }

        ~SummarizedDrug()
        {
            if (_pointer != 0)
            {
                SummarizedDrug_release(_pointer);
            }
        }

        public void Dispose()
        {
            SummarizedDrug_release(_pointer);
            // Once the handle is zero, the finalizer's check skips a second release.
            _pointer = 0;
        }
    }
}
