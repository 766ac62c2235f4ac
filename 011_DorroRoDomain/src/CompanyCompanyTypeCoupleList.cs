/*
 * Enumerable over a native list of company/company-type couples. Count and item handles are
 * fetched through the imported functions on each access, and GetInstance wraps each handle in a
 * CompanyCompanyTypeCouple bean.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CompanyCompanyTypeCouple.
    /// </summary>
    public class CompanyCompanyTypeCoupleList : AbstractDalverexList<CompanyCompanyTypeCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CompanyCompanyTypeCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CompanyCompanyTypeCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CompanyCompanyTypeCoupleList_release(int list);

        /// <summary>
        /// The base class releases this list handle only while it is nonzero.
        /// </summary>
        internal CompanyCompanyTypeCoupleList(int pointer) : base(pointer, CompanyCompanyTypeCoupleList_getItem, CompanyCompanyTypeCoupleList_getCount, CompanyCompanyTypeCoupleList_release)
        {
        }

        internal override CompanyCompanyTypeCouple GetInstance(int value)
        {
            return new CompanyCompanyTypeCouple(value);
        }
    }
}
