/*
 * Native list of companies exposed as an enumerable. Every Count or index read goes to the native
 * side, and each item handle becomes a new Company bean through GetInstance.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Company.
    /// </summary>
    public class CompanyList : AbstractDalverexList<Company>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CompanyList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CompanyList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CompanyList_release(int list);

        internal CompanyList(int pointer) : base(pointer, CompanyList_getItem, CompanyList_getCount, CompanyList_release)
        {
        }

        internal override Company GetInstance(int value)
        {
            return new Company(value);
        }
    }
}
