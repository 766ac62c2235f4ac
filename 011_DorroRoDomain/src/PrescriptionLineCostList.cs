/*
 * Presents a native list of PrescriptionLineCost entries as a typed list. The constructor hands
 * the base class the three native entry points for item lookup, count and release, and GetInstance
 * turns a raw item handle into a new PrescriptionLineCost wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PrescriptionLineCostList : AbstractDalverexList<PrescriptionLineCost>
    {
        [DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineCostList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineCostList_getCount(int list);

        [DllImport("dorroro.dll")]
		internal static extern void PrescriptionLineCostList_release(int list);

        internal PrescriptionLineCostList(int pointer) : base(pointer, PrescriptionLineCostList_getItem, PrescriptionLineCostList_getCount, PrescriptionLineCostList_release)
        {

        }

        internal override PrescriptionLineCost GetInstance(int value)
        {
            return new PrescriptionLineCost(value);
        }
    }
}
