/*
 * Presents a native list of BiosimilarGroup records. The list handle and the native item, count
 * and release calls go to the generic base, and GetInstance wraps every item handle it is given as
 * a BiosimilarGroup.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class BiosimilarGroupList : AbstractDalverexList<BiosimilarGroup>
    {
        [DllImport("dorroro.dll")]
        internal static extern int BiosimilarGroupList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int BiosimilarGroupList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void BiosimilarGroupList_release(int list);

        internal BiosimilarGroupList(int pointer)
            : base(pointer, BiosimilarGroupList_getItem, BiosimilarGroupList_getCount, BiosimilarGroupList_release) { }

        override internal BiosimilarGroup GetInstance(int value)
        {
            return new BiosimilarGroup(value);
        }
    }
}
