/*
 * Presents a native list of AlertOutput values. The internal constructor binds the handle to this
 * list's three native functions in the base, and each integer item becomes an AlertOutput by a
 * direct cast, with no per-item wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class AlertOutputList : AbstractDalverexList<AlertOutput>
    {
        [DllImport("dorroro.dll")]
        private static extern int AlertOutputList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int AlertOutputList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void AlertOutputList_release(int list);

        internal AlertOutputList(int pointer) : base(pointer, AlertOutputList_getItem, AlertOutputList_getCount, AlertOutputList_release)
        {
        }

        internal override AlertOutput GetInstance(int value)
        {
            return (AlertOutput)value;
        }
    }
}
