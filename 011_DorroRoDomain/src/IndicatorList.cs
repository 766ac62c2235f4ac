/*
 * Adapts a native list of indicators to the generic list base by passing it the item, count and
 * release imports. GetInstance turns one item handle into an Indicator.
 */
using System.Runtime.InteropServices;
using DorroRo.Core;
using DorroRo.Services;

namespace DorroRo.Domain
{
    public class IndicatorList : AbstractDalverexList<Indicator> 
    {
        [DllImport("dorroro.dll")]
        internal static extern int IndicatorList_getItem(int list, int index);
        
        [DllImport("dorroro.dll")]
        internal static extern int IndicatorList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void IndicatorList_release(int list);

        internal IndicatorList(int pointer) 
            : base(pointer, 
                   IndicatorList_getItem, 
                   IndicatorList_getCount,
                   IndicatorList_release)
        {
        }

        /// <summary>
        /// Every call builds a new Indicator, each with its own finalizer tied to the handle it is
        /// given.
        /// </summary>
        internal override Indicator GetInstance(int value)
        {
            return new Indicator(value);
        }
    }
}
