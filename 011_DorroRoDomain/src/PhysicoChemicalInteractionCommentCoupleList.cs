/*
 * Typed list over native comment couples: the base class is given this type's native item, count
 * and release functions, and GetInstance makes a PhysicoChemicalInteractionCommentCouple for each
 * int item handle it is passed.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PhysicoChemicalInteractionCommentCoupleList : AbstractDalverexList<PhysicoChemicalInteractionCommentCouple>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PhysicoChemicalInteractionCommentCoupleList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PhysicoChemicalInteractionCommentCoupleList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PhysicoChemicalInteractionCommentCoupleList_release(int list);

    internal PhysicoChemicalInteractionCommentCoupleList(int pointer) : base(pointer, PhysicoChemicalInteractionCommentCoupleList_getItem, PhysicoChemicalInteractionCommentCoupleList_getCount, PhysicoChemicalInteractionCommentCoupleList_release) { }

    internal override PhysicoChemicalInteractionCommentCouple GetInstance(int value)
    {
      // Wraps the given handle as is, with no zero test, in a new object on each call.
      return new PhysicoChemicalInteractionCommentCouple(value);
    }
  }
}
