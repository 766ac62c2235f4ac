/*
 * Presents a native list of strings: the item, count and release calls go to the base list, and
 * each item is copied into a managed string rather than wrapped.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of string.
    /// </summary>
    public class StringList : AbstractDalverexList<string>
    {
        [DllImport("dorroro.dll")]
        internal static extern int StringList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int StringList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void StringList_release(int list);

        internal StringList(int pointer) : base(pointer, StringList_getItem, StringList_getCount, StringList_release)
        {
        }

        internal override string GetInstance(int value)
        {
            // The item value is taken as the address of null-terminated ANSI text and copied, and
            // a zero item gives null.
            return Marshal.PtrToStringAnsi(new IntPtr(value));
        }
    }
}
