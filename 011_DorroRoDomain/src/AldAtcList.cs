/*
 * Adapts a native list of AldAtc records to the shared list base by handing it the exported item,
 * count and release functions as delegates. GetInstance turns each item handle into a new AldAtc
 * wrapper.
 */
namespace DorroRo.Domain
{
    using System.Runtime.InteropServices;

    public class AldAtcList : AbstractDalverexList<AldAtc>
    {
        [DllImport("dorroro.dll")] internal static extern int AldAtcList_getItem(int list, int index);
        [DllImport("dorroro.dll")] internal static extern int AldAtcList_getCount(int list);
        [DllImport("dorroro.dll")] internal static extern void AldAtcList_release(int list);

        internal AldAtcList(int pointer) : base(pointer, new GetItemDelegate(AldAtcList_getItem), new GetCountDelegate(AldAtcList_getCount), new ReleaseDelegate(AldAtcList_release))
        {

        }
        internal override AldAtc GetInstance(int value)
        {
            return new AldAtc(value);
        }
    }
}
