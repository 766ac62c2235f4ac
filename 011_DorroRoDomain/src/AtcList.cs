/*
 * Presents a native list of Atc records by giving the handle and the native item, count and
 * release calls to the base. GetInstance wraps each item handle as an Atc.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class AtcList : AbstractDalverexList<Atc>
    {
        [DllImport("dorroro.dll")]
        internal static extern int AtcList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int AtcList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void AtcList_release(int list);

        internal AtcList(int pointer)
            : base(pointer, AtcList_getItem, AtcList_getCount, AtcList_release) { }

        override internal Atc GetInstance(int value)
        {
            return new Atc(value);
        }
    }
}
