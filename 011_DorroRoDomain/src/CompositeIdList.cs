/*
 * Exposes a native list of composite identifiers as a typed list. The base class is handed the
 * native item, count and release functions, and GetInstance wraps each raw item handle in a new
 * CompositeId.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CompositeIdList : AbstractDalverexList<CompositeId>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CompositeIdList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CompositeIdList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CompositeIdList_release(int list);

        internal CompositeIdList(int pointer) : base(pointer, CompositeIdList_getItem, CompositeIdList_getCount,
            CompositeIdList_release)
        {
        }

        internal override CompositeId GetInstance(int value)
        {
            return new CompositeId(value);
        }
    }
}
