/*
 * Typed list over a native list of other indications: the base list receives the item, count and
 * release entry points, and GetInstance wraps each item handle in an OtherIndication.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class OtherIndicationList : AbstractDalverexList<OtherIndication>
    {
        [DllImport("dorroro.dll")]
        internal static extern int OtherIndicationList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int OtherIndicationList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void OtherIndicationList_release(int list);

        internal OtherIndicationList(int pointer) : base(pointer, OtherIndicationList_getItem, OtherIndicationList_getCount, OtherIndicationList_release)
        {}

        internal override OtherIndication GetInstance(int value)
        {
            return new OtherIndication(value);
        }
    }
}
