/*
 * Wraps a native list of indications. The base receives the item, count and release exports at
 * construction, and GetInstance turns each raw item handle into an Indication that releases it on
 * Dispose or finalization.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Indication.
    /// </summary>
    public class IndicationList : AbstractDalverexList<Indication>
    {
        [DllImport("dorroro.dll")]
        internal static extern int IndicationList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int IndicationList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void IndicationList_release(int list);

        internal IndicationList(int pointer) : base(pointer, IndicationList_getItem, IndicationList_getCount, IndicationList_release)
        {
        }

        internal override Indication GetInstance(int value)
        {
            return new Indication(value);
        }
    }
}
