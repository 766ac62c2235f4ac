/*
 * Holds the native result of a prescription analysis and exposes its per-line results as a list.
 * Reading the property asks dorroro.dll for a list handle and wraps it. The analysis handle is
 * freed by Dispose, or by the finalizer if Dispose was not called.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PrescriptionAnalysis : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int PrescriptionAnalysis_getPrescriptionLineAnalysisList(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PrescriptionAnalysis_release(int instance);

        internal PrescriptionAnalysis(int pointer) : base(pointer)
        {
        }

        ~PrescriptionAnalysis()
        {
            if (_pointer != 0)
            {
                PrescriptionAnalysis_release(_pointer);
            }
        }

        public void Dispose()
        {
            // Zeroing _pointer after the release keeps the finalizer from releasing the analysis a
            // second time.
            PrescriptionAnalysis_release(_pointer);
            _pointer = 0;
        }

        public PrescriptionLineAnalysisList PrescriptionLineAnalysisList
        {
            get
            {
                // A new list wrapper is built on every read, even when the native handle is zero,
                // so the property never returns null.
                return new PrescriptionLineAnalysisList(PrescriptionAnalysis_getPrescriptionLineAnalysisList(_pointer));
            }
        }
    }
}
