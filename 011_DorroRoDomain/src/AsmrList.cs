/*
 * Presents a native list of Asmr records. The list handle and the native getItem, getCount and
 * release calls go to the generic base, and GetInstance wraps each item handle as an Asmr.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class AsmrList : AbstractDalverexList<Asmr>
    {
        [DllImport("dorroro.dll")]
        internal static extern int AsmrList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int AsmrList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void AsmrList_release(int list);

        internal AsmrList(int pointer)
            : base(pointer, AsmrList_getItem, AsmrList_getCount, AsmrList_release) { }

        override internal Asmr GetInstance(int value)
        {
            return new Asmr(value);
        }
    }
}
