/*
 * Adapts a native list of interactions to the generic list base by supplying its item, count and
 * release imports. GetInstance turns one item handle into an Interaction bean.
 */
using System.Runtime.InteropServices;
using DorroRo.Core;
using DorroRo.Services;

namespace DorroRo.Domain
{
    public class InteractionList : AbstractDalverexList<Interaction> 
    {
        [DllImport("dorroro.dll")]
        internal static extern int InteractionList_getItem(int list, int index);
        
        [DllImport("dorroro.dll")]
        internal static extern int InteractionList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void InteractionList_release(int list);

        internal InteractionList(int pointer) 
            : base(pointer, 
                   InteractionList_getItem, 
                   InteractionList_getCount,
                   InteractionList_release)
        {
        }

        /// <summary>
        /// Builds a new Interaction for each item handle, and that bean releases the handle through
        /// its own Dispose and finalizer.
        /// </summary>
        internal override Interaction GetInstance(int value)
        {
            return new Interaction(value);
        }
    }
}
