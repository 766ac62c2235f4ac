/*
 * Wraps a native patient analysis in dorroro.dll by int handle; its one property fetches the alert
 * list from the native side and wraps it in a new AlertList on every read, and the native object
 * is freed by Dispose or the finalizer.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PatientAnalysis : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int PatientAnalysis_getAlertList(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PatientAnalysis_release(int list);

    internal PatientAnalysis(int pointer) : base(pointer) { }

    ~PatientAnalysis()
    {
      if (_pointer != 0)
      {
        PatientAnalysis_release(_pointer);
      }
    }

    public void Dispose()
    {
      PatientAnalysis_release(_pointer);
      _pointer = 0;
    }

    public AlertList AlertList
    {
      get { return new AlertList(PatientAnalysis_getAlertList(_pointer)); }
    }
  }
}
