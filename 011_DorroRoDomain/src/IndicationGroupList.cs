/*
 * Adapts a native list of indication groups to the generic list base by passing it the item, count
 * and release exports. GetInstance then wraps each raw item handle in a new IndicationGroup, which
 * releases its own handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of IndicationGroup.
    /// </summary>
    public class IndicationGroupList : AbstractDalverexList<IndicationGroup>
    {
        [DllImport("dorroro.dll")]
        internal static extern int IndicationGroupList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int IndicationGroupList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void IndicationGroupList_release(int list);

        internal IndicationGroupList(int pointer) : base(pointer, IndicationGroupList_getItem, IndicationGroupList_getCount, IndicationGroupList_release)
        {
        }

        internal override IndicationGroup GetInstance(int value)
        {
            return new IndicationGroup(value);
        }
    }
}
