/*
 * Binds the native item, count and release functions for this list type to the base list class,
 * with GetInstance wrapping each int item handle in a PhysicoChemicalInteraction.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  /// <summary>
  /// Liste d'objets {@link DorroRo.Domain.PhysicoChemicalInteraction}
  /// </summary>
  public class PhysicoChemicalInteractionList : AbstractDalverexList<PhysicoChemicalInteraction>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PhysicoChemicalInteractionList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PhysicoChemicalInteractionList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PhysicoChemicalInteractionList_release(int list);

    internal PhysicoChemicalInteractionList(int pointer) : base(pointer, PhysicoChemicalInteractionList_getItem, PhysicoChemicalInteractionList_getCount, PhysicoChemicalInteractionList_release) { }

    internal override PhysicoChemicalInteraction GetInstance(int value)
    {
      // Each call builds a new wrapper over the handle, whose Id and Name are then read from the
      // native side on demand.
      return new PhysicoChemicalInteraction(value);
    }
  }
}
