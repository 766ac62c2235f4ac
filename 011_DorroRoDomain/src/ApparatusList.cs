/*
 * Connects the native apparatus list to the shared list base by passing it the item, count and
 * release exports as delegates. GetInstance wraps each returned item handle in a new Apparatus.
 */
namespace DorroRo.Domain
{
    using System.Runtime.InteropServices;

    public class ApparatusList : AbstractDalverexList<Apparatus>
    {
        [DllImport("dorroro.dll")] internal static extern int ApparatusList_getItem(int list, int index);
        [DllImport("dorroro.dll")] internal static extern int ApparatusList_getCount(int list);
        [DllImport("dorroro.dll")] internal static extern void ApparatusList_release(int list);

        internal ApparatusList(int pointer) : base(pointer, new GetItemDelegate(ApparatusList_getItem), new GetCountDelegate(ApparatusList_getCount), new ReleaseDelegate(ApparatusList_release))
        {

        }
        internal override Apparatus GetInstance(int value)
        {
            return new Apparatus(value);
        }
    }
}
