/*
 * Binds the native item, count and release functions for patient analysis lists to the base list
 * class, and GetInstance turns each int item handle it receives into a PatientAnalysis wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  /// <summary>
  /// Liste d'objets {@link DorroRo.Domain.PatientAnalysis}
  /// </summary>
  public class PatientAnalysisList : AbstractDalverexList<PatientAnalysis>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PatientAnalysisList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PatientAnalysisList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PatientAnalysisList_release(int list);

    internal PatientAnalysisList(int pointer) : base(pointer, PatientAnalysisList_getItem, PatientAnalysisList_getCount, PatientAnalysisList_release) { }

    internal override PatientAnalysis GetInstance(int value)
    {
      // A new wrapper is created on each call, never reused.
      return new PatientAnalysis(value);
    }
  }
}
