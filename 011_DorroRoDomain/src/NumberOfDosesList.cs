/*
 * Typed list over a native list of NumberOfDoses handles: the item, count and release entry points
 * go to the base list, and GetInstance wraps each item handle in a NumberOfDoses.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NumberOfDosesList : AbstractDalverexList<NumberOfDoses>
    {
        [DllImport("dorroro.dll")]
        internal static extern int NumberOfDosesList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int NumberOfDosesList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void NumberOfDosesList_release(int list);

        internal NumberOfDosesList(int pointer) : base(pointer, NumberOfDosesList_getItem, NumberOfDosesList_getCount, NumberOfDosesList_release)
        {}

        internal override NumberOfDoses GetInstance(int value)
        {
            return new NumberOfDoses(value);
        }
    }
}
