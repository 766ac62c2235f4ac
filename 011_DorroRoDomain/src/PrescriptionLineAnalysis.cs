/*
 * Holds one analysed prescription line and exposes its alert list and the drug it concerns. Each
 * getter calls dorroro.dll with the stored handle. The line's handle is freed by Dispose, or by
 * the finalizer when Dispose was not called.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PrescriptionLineAnalysis : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int PrescriptionLineAnalysis_getAlertList(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PrescriptionLineAnalysis_getDrug(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PrescriptionLineAnalysis_release(int instance);

        internal PrescriptionLineAnalysis(int pointer) : base(pointer)
        {
        }

        ~PrescriptionLineAnalysis()
        {
            if (_pointer != 0)
            {
                PrescriptionLineAnalysis_release(_pointer);
            }
        }

        public void Dispose()
        {
            // Clearing _pointer after the release makes the finalizer's check skip the handle.
            PrescriptionLineAnalysis_release(_pointer);
            _pointer = 0;
        }

        public AlertList AlertList
        {
            get
            {
                // Always returns a new AlertList around whatever handle native code gives back.
                // There is no zero check, so this property never returns null.
                return new AlertList(PrescriptionLineAnalysis_getAlertList(_pointer));
            }
        }

        public Drug Drug
        {
            get
            {
                // Unlike the alert list, the drug handle is checked for zero: zero yields null,
                // and any other value yields a new Drug.
                int value = PrescriptionLineAnalysis_getDrug(_pointer);
                if (value != 0)
                {
                    return new Drug(value);
                }
                return null;
            }
        }
    }
}
