/*
 * Pairs a native comment string with its physicochemical interaction, both read from dorroro.dll
 * through this object's int handle on each access. The comment is converted from a native ANSI
 * string, and the interaction is wrapped in a new PhysicoChemicalInteraction only when the native
 * side returns a nonzero handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PhysicoChemicalInteractionCommentCouple : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern IntPtr PhysicoChemicalInteractionCommentCouple_getComment(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PhysicoChemicalInteractionCommentCouple_getPhysicoChemicalInteraction(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PhysicoChemicalInteractionCommentCouple_release(int list);

    internal PhysicoChemicalInteractionCommentCouple(int pointer) : base(pointer) { }

    ~PhysicoChemicalInteractionCommentCouple()
    {
      if (_pointer != 0)
      {
        PhysicoChemicalInteractionCommentCouple_release(_pointer);
      }
    }

    public void Dispose()
    {
      PhysicoChemicalInteractionCommentCouple_release(_pointer);
      _pointer = 0;
    }

    /// <summary>
    /// Texte correspondant au commentaire
    /// </summary>
    public string Comment
    { 
      get { return Marshal.PtrToStringAnsi(PhysicoChemicalInteractionCommentCouple_getComment(_pointer)); }
    }

    /// <summary>
    /// Interaction correspondant au commentaire
    /// </summary>
    public PhysicoChemicalInteraction PhysicoChemicalInteraction
    { 
      get
      {
        int p = PhysicoChemicalInteractionCommentCouple_getPhysicoChemicalInteraction(_pointer);
        // A zero handle means no interaction, so the getter returns null rather than wrapping
        // zero; callers must check for null.
        if (p != 0)
        {
          return new PhysicoChemicalInteraction(p);
        } else {
          return null;
        }
      }
    }
  }
}
