/*
 * Adapts a native list of PackFull records to AbstractDalverexList through its item, count and
 * release functions.
 */
namespace DorroRo.Domain
{
    public class PackFullList : AbstractDalverexList<PackFull>
    {
        #region PackFullList_ methods

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern int PackFullList_getItem(int list, int index);

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern int PackFullList_getCount(int list);

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern void PackFullList_release(int list);

        #endregion

        internal PackFullList(int pointer) : base(pointer,
            PackFullList_getItem,
            PackFullList_getCount,
            PackFullList_release)
        {
        }

        /// <summary>
        /// Builds a fresh PackFull per item handle, and that wrapper releases the handle itself
        /// through Dispose or its finalizer.
        /// </summary>
        internal override PackFull GetInstance(int value)
        {
            return new PackFull(value);
        }
    }
}
