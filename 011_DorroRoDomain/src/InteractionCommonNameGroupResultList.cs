/*
 * Exposes a native list of interaction results for common name groups through the generic list
 * base, which receives the imports for item lookup, count and release. GetInstance wraps an item
 * handle in an InteractionCommonNameGroupResult, and that object's three sub-lists are then read
 * from the item.
 */
using System.Runtime.InteropServices;
using DorroRo.Core;
using DorroRo.Services;

namespace DorroRo.Domain
{
    public class InteractionCommonNameGroupResultList : AbstractDalverexList<InteractionCommonNameGroupResult> 
    {
        [DllImport("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResultList_getItem(int list, int index);
        
        [DllImport("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResultList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void InteractionCommonNameGroupResultList_release(int list);

        internal InteractionCommonNameGroupResultList(int pointer) 
            : base(pointer, 
                   InteractionCommonNameGroupResultList_getItem, 
                   InteractionCommonNameGroupResultList_getCount,
                   InteractionCommonNameGroupResultList_release)
        {
        }

        /// <summary>
        /// Returns a new wrapper per call, each able to release its handle on Dispose or
        /// finalization.
        /// </summary>
        internal override InteractionCommonNameGroupResult GetInstance(int value)
        {
            return new InteractionCommonNameGroupResult(value);
        }
    }
}
