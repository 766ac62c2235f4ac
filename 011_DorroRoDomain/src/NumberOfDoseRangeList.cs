/*
 * Typed list over a native list of dose ranges: the constructor supplies the item, count and
 * release entry points to the base list, and GetInstance wraps each integer item handle in a new
 * NumberOfDoseRange.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NumberOfDoseRangeList : AbstractDalverexList<NumberOfDoseRange>
    {
        [DllImport("dorroro.dll")]
        internal static extern int NumberOfDoseRangeList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int NumberOfDoseRangeList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void NumberOfDoseRangeList_release(int list);

        internal NumberOfDoseRangeList(int pointer) : base(pointer, NumberOfDoseRangeList_getItem, NumberOfDoseRangeList_getCount, NumberOfDoseRangeList_release)
        {}

        internal override NumberOfDoseRange GetInstance(int value)
        {
            return new NumberOfDoseRange(value);
        }
    }
}
