/*
 * Adapts a native alert list to the shared list base by passing it the item, count and release
 * exports as delegates. GetInstance wraps each item handle in a new Alert.
 */
namespace DorroRo.Domain
{
    using System.Runtime.InteropServices;

    public class AlertList : AbstractDalverexList<Alert>
    {
        [DllImport("dorroro.dll")] internal static extern int AlertList_getItem(int list, int index);
        [DllImport("dorroro.dll")] internal static extern int AlertList_getCount(int list);
        [DllImport("dorroro.dll")] internal static extern void AlertList_release(int list);

        internal AlertList(int pointer) : base(pointer, new GetItemDelegate(AlertList_getItem), new GetCountDelegate(AlertList_getCount), new ReleaseDelegate(AlertList_release))
        {

        }
        internal override Alert GetInstance(int value)
        {
            return new Alert(value);
        }
    }
}
