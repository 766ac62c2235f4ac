/*
 * Presents a native list of IndicationLes records as a managed list. It hands the base class the
 * native item, count and release functions for its handle, and GetInstance wraps an item handle in
 * an IndicationLes.
 */
using System.Runtime.InteropServices;
using DorroRo.Core;
using DorroRo.Services;

namespace DorroRo.Domain
{
    public class IndicationLesList : AbstractDalverexList<IndicationLes> 
    {
        [DllImport("dorroro.dll")]
        internal static extern int IndicationLesList_getItem(int list, int index);
        
        [DllImport("dorroro.dll")]
        internal static extern int IndicationLesList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void IndicationLesList_release(int list);

        internal IndicationLesList(int pointer) 
            : base(pointer, 
                   IndicationLesList_getItem, 
                   IndicationLesList_getCount,
                   IndicationLesList_release)
        {
        }

        /// <summary>
        /// Creates a fresh IndicationLes for the handle, and that wrapper releases the handle when
        /// disposed or finalized.
        /// </summary>
        internal override IndicationLes GetInstance(int value)
        {
            return new IndicationLes(value);
        }
    }
}
