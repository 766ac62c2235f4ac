/*
 * Typed list whose items are native handles to ordered drug and side-effect pairings: the
 * constructor passes the item, count and release entry points to the base list, and GetInstance
 * wraps each item handle in an OrderedDrugsSideEffect.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class OrderedDrugsSideEffectList : AbstractDalverexList<OrderedDrugsSideEffect>
    {
        [DllImport("dorroro.dll")]
        internal static extern int OrderedDrugsSideEffectList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int OrderedDrugsSideEffectList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void OrderedDrugsSideEffectList_release(int list);

        internal OrderedDrugsSideEffectList(int pointer) : base(pointer, OrderedDrugsSideEffectList_getItem, OrderedDrugsSideEffectList_getCount, OrderedDrugsSideEffectList_release)
        {}

        internal override OrderedDrugsSideEffect GetInstance(int value)
        {
            return new OrderedDrugsSideEffect(value);
        }
    }
}
