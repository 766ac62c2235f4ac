/*
 * Adapts a native list of reimbursement schedule entries to AbstractDalverexList. The constructor
 * hands the base class the native item, count and release functions, and GetInstance turns each
 * item handle into an entry wrapper.
 */
namespace DorroRo.Domain
{
    public class PackageReimbursementScheduleItemList : AbstractDalverexList<PackageReimbursementScheduleItem>
    {
        #region PackageReimbursementScheduleItemList_ methods

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern int PackageReimbursementScheduleItemList_getItem(int list, int index);

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern int PackageReimbursementScheduleItemList_getCount(int list);

        [System.Runtime.InteropServices.DllImport("dorroro.dll")]
        internal static extern void PackageReimbursementScheduleItemList_release(int list);

        #endregion

        internal PackageReimbursementScheduleItemList(int pointer) : base(pointer,
            PackageReimbursementScheduleItemList_getItem,
            PackageReimbursementScheduleItemList_getCount,
            PackageReimbursementScheduleItemList_release)
        {
        }

        /// <summary>
        /// Every call creates a new PackageReimbursementScheduleItem, so wrappers obtained for the
        /// same index are separate objects, each releasing the handle it was given.
        /// </summary>
        internal override PackageReimbursementScheduleItem GetInstance(int value)
        {
            return new PackageReimbursementScheduleItem(value);
        }
    }
}
