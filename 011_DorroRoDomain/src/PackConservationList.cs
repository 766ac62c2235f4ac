/*
 * Adapts a native list of conservation records to AbstractDalverexList by passing the base
 * constructor the native item, count and release functions.
 */
namespace DorroRo.Domain
{
    public class PackConservationList : AbstractDalverexList<PackConservation>
    {
        #region PackConservationList_ methods

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern int PackConservationList_getItem(int list, int index);

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern int PackConservationList_getCount(int list);

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern void PackConservationList_release(int list);

        #endregion

        internal PackConservationList(int pointer) : base(pointer,
            PackConservationList_getItem,
            PackConservationList_getCount,
            PackConservationList_release)
        {
        }

        /// <summary>
        /// Each call creates a new PackConservation over the item handle, and that wrapper releases
        /// the handle through its own Dispose or finalizer.
        /// </summary>
        internal override PackConservation GetInstance(int value)
        {
            return new PackConservation(value);
        }
    }
}
