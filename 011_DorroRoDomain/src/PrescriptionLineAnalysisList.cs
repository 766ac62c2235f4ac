/*
 * Exposes a native list of PrescriptionLineAnalysis handles as a managed list. The base class
 * receives the dorroro.dll functions for item, count and release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of PrescriptionLineAnalysis.
    /// </summary>
    public class PrescriptionLineAnalysisList : AbstractDalverexList<PrescriptionLineAnalysis>
    {
        [DllImport("dorroro.dll")]
        internal static extern int PrescriptionLineAnalysisList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PrescriptionLineAnalysisList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PrescriptionLineAnalysisList_release(int list);

        /// <summary>
        /// The list handle and the three native entry points are passed to the base class in the
        /// order item, count, release.
        /// </summary>
        internal PrescriptionLineAnalysisList(int pointer) : base(pointer, PrescriptionLineAnalysisList_getItem, PrescriptionLineAnalysisList_getCount, PrescriptionLineAnalysisList_release)
        {
        }

        /// <summary>
        /// Each item handle becomes a new PrescriptionLineAnalysis, which then owns the release of
        /// that handle.
        /// </summary>
        internal override PrescriptionLineAnalysis GetInstance(int value)
        {
            return new PrescriptionLineAnalysis(value);
        }
    }
}
