/*
 * Presents a native list of prescription modes as a typed list. The constructor gives the base
 * class the native item, count and release entry points, and GetInstance wraps each raw item
 * handle in a new PrescriptionMode.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PrescriptionModeList : AbstractDalverexList<PrescriptionMode>
    {
        [DllImport("dorroro.dll")]
		internal static extern int PrescriptionModeList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
		internal static extern int PrescriptionModeList_getCount(int list);

        [DllImport("dorroro.dll")]
		internal static extern void PrescriptionModeList_release(int list);

        internal PrescriptionModeList(int pointer) : base(pointer, PrescriptionModeList_getItem, PrescriptionModeList_getCount, PrescriptionModeList_release)
        {

        }

        internal override PrescriptionMode GetInstance(int value)
        {
            return new PrescriptionMode(value);
        }
    }
}
