/*
 * Adapts a native list of PackIndicators records to AbstractDalverexList by handing the base class
 * its item, count and release functions.
 */
namespace DorroRo.Domain
{
    public class PackIndicatorsList : AbstractDalverexList<PackIndicators>
    {
        #region PackIndicatorsList_ methods

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern int PackIndicatorsList_getItem(int list, int index);

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern int PackIndicatorsList_getCount(int list);

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern void PackIndicatorsList_release(int list);

        #endregion

        internal PackIndicatorsList(int pointer) : base(pointer,
            PackIndicatorsList_getItem,
            PackIndicatorsList_getCount,
            PackIndicatorsList_release)
        {
        }

        /// <summary>
        /// Each call wraps the item handle in a new PackIndicators, which then owns the release of
        /// that handle.
        /// </summary>
        internal override PackIndicators GetInstance(int value)
        {
            return new PackIndicators(value);
        }
    }
}
