/*
 * Presents a native list of Aggregate values through the shared list base, which receives the
 * native handle plus the item, count and release functions. GetInstance turns each raw integer
 * item into an Aggregate by a cast.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class AggregateList : AbstractDalverexList<Aggregate>
    {
        [DllImport("dorroro.dll")]
        private static extern int AggregateList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int AggregateList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void AggregateList_release(int list);

        internal AggregateList(int pointer) : base(pointer, AggregateList_getItem, AggregateList_getCount, AggregateList_release)
        {
        }

        internal override Aggregate GetInstance(int value)
        {
            return (Aggregate)value;
        }
    }
}
