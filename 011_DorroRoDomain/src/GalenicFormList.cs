/*
 * Wraps a native list of galenic forms. The constructor gives the base the list's item, count and
 * release exports, and GetInstance builds a GalenicForm around each item handle the list returns.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of GalenicForm.
    /// </summary>
    public class GalenicFormList : AbstractDalverexList<GalenicForm>
    {
        [DllImport("dorroro.dll")]
        internal static extern int GalenicFormList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int GalenicFormList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void GalenicFormList_release(int list);

        internal GalenicFormList(int pointer) : base(pointer, GalenicFormList_getItem, GalenicFormList_getCount, GalenicFormList_release)
        {
        }

        internal override GalenicForm GetInstance(int value)
        {
            return new GalenicForm(value);
        }
    }
}
