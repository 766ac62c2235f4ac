/*
 * Wraps a native list of ActiveExcipientHomogeneity values. The constructor passes the handle and
 * this list's native item, count and release functions to the shared base, and GetInstance casts
 * each raw integer item.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ActiveExcipientHomogeneityList : AbstractDalverexList<ActiveExcipientHomogeneity>
    {
        /// <summary>
        /// With no EntryPoint set, the method name is the symbol looked up in dorroro.dll, so it
        /// must match the export exactly.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int ActiveExcipientHomogeneityList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int ActiveExcipientHomogeneityList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void ActiveExcipientHomogeneityList_release(int list);

        internal ActiveExcipientHomogeneityList(int pointer) : base(pointer, ActiveExcipientHomogeneityList_getItem, ActiveExcipientHomogeneityList_getCount, ActiveExcipientHomogeneityList_release)
        {
        }

        internal override ActiveExcipientHomogeneity GetInstance(int value)
        {
            return (ActiveExcipientHomogeneity)value;
        }
    }
}
