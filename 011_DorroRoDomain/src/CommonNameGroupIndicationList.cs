/*
 * Enumerable view over a native indication list. Its count and items are fetched from the native
 * side at each access, and GetInstance wraps each returned item handle in a bean.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupIndication.
    /// </summary>
    public class CommonNameGroupIndicationList : AbstractDalverexList<CommonNameGroupIndication>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupIndicationList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupIndicationList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupIndicationList_release(int list);

        /// <summary>
        /// The three functions are passed to the base class, which calls them with this handle;
        /// release runs only while the handle is nonzero.
        /// </summary>
        internal CommonNameGroupIndicationList(int pointer) : base(pointer, CommonNameGroupIndicationList_getItem, CommonNameGroupIndicationList_getCount, CommonNameGroupIndicationList_release)
        {
        }

        internal override CommonNameGroupIndication GetInstance(int value)
        {
            return new CommonNameGroupIndication(value);
        }
    }
}
