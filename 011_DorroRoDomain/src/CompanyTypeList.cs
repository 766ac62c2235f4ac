/*
 * Presents a native list of CompanyType values. Only code in this assembly can wrap a handle,
 * which goes to the shared base with the native item, count and release functions, and items are
 * cast from integers.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CompanyTypeList : AbstractDalverexList<CompanyType>
    {
        [DllImport("dorroro.dll")]
        private static extern int CompanyTypeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int CompanyTypeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void CompanyTypeList_release(int list);

        internal CompanyTypeList(int pointer) : base(pointer, CompanyTypeList_getItem, CompanyTypeList_getCount, CompanyTypeList_release)
        {
        }

        internal override CompanyType GetInstance(int value)
        {
            return (CompanyType)value;
        }
    }
}
