/*
 * Wraps a native physicochemical interaction in dorroro.dll by int handle, reading its id and its
 * name from native getters on each access; the name comes back as a pointer to a native ANSI
 * string that is converted to a managed string.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PhysicoChemicalInteraction : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int PhysicoChemicalInteraction_getId(int instance);
    [DllImport("dorroro.dll")]
    internal static extern IntPtr PhysicoChemicalInteraction_getName(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PhysicoChemicalInteraction_release(int list);

    internal PhysicoChemicalInteraction(int pointer) : base(pointer) { }

    ~PhysicoChemicalInteraction()
    {
      if (_pointer != 0)
      {
        PhysicoChemicalInteraction_release(_pointer);
      }
    }

    public void Dispose()
    {
      PhysicoChemicalInteraction_release(_pointer);
      _pointer = 0;
    }

    /// <summary>
    /// Identifiant de l'interaction
    /// </summary>
    public int Id
    { 
      get { return PhysicoChemicalInteraction_getId(_pointer); }
    }

    /// <summary>
    /// Nom de l'interaction
    /// </summary>
    public string Name
    { 
      // PtrToStringAnsi returns null when the native call returns a zero pointer, so Name can be
      // null.
      get { return Marshal.PtrToStringAnsi(PhysicoChemicalInteraction_getName(_pointer)); }
    }
  }
}
