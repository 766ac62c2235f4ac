/*
 * Adapts a native Cisp list to AbstractDalverexList by giving the base class its native getItem,
 * getCount and release functions. GetInstance wraps each item handle in a new Cisp, which will
 * release that handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Cisp.
    /// </summary>
    public class CispList : AbstractDalverexList<Cisp>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CispList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CispList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CispList_release(int list);

        internal CispList(int pointer) : base(pointer, CispList_getItem, CispList_getCount, CispList_release)
        {
        }

        internal override Cisp GetInstance(int value)
        {
            return new Cisp(value);
        }
    }
}
