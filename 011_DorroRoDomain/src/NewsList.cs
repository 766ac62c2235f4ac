/*
 * Adapts a native news list to the generic list base by passing it the item, count and release
 * exports, and GetInstance wraps each item handle in a News.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of News.
    /// </summary>
    public class NewsList : AbstractDalverexList<News>
    {
        [DllImport("dorroro.dll")]
        internal static extern int NewsList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int NewsList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void NewsList_release(int list);

        internal NewsList(int pointer) : base(pointer, NewsList_getItem, NewsList_getCount, NewsList_release)
        {
        }

        internal override News GetInstance(int value)
        {
            return new News(value);
        }
    }
}
