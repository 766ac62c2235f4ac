/*
 * Typed list over a native handle to a list of doses: the three dorroro.dll entry points go to the
 * base list, and GetInstance turns each item handle into a NumberOfDose wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NumberOfDoseList : AbstractDalverexList<NumberOfDose>
    {
        [DllImport("dorroro.dll")]
        internal static extern int NumberOfDoseList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int NumberOfDoseList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void NumberOfDoseList_release(int list);

        internal NumberOfDoseList(int pointer) : base(pointer, NumberOfDoseList_getItem, NumberOfDoseList_getCount, NumberOfDoseList_release)
        {}

        internal override NumberOfDose GetInstance(int value)
        {
            return new NumberOfDose(value);
        }
    }
}
