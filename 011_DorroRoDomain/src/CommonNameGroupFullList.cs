/*
 * Native list of CommonNameGroupFull beans seen as an IEnumerable. The base class asks the native
 * side for the count and for each item handle, and GetInstance wraps them.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupFull.
    /// </summary>
    public class CommonNameGroupFullList : AbstractDalverexList<CommonNameGroupFull>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupFullList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupFullList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupFullList_release(int list);

        internal CommonNameGroupFullList(int pointer) : base(pointer, CommonNameGroupFullList_getItem, CommonNameGroupFullList_getCount, CommonNameGroupFullList_release)
        {
        }

        internal override CommonNameGroupFull GetInstance(int value)
        {
            // Builds a new wrapper on every read rather than reusing a cached one.
            return new CommonNameGroupFull(value);
        }
    }
}
