/*
 * Typed list over a native news-link list handle: the constructor hands the item, count and
 * release entry points to the base list, and GetInstance wraps each item handle in a NewsLink.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NewsLinkList : AbstractDalverexList<NewsLink>
    {
        [DllImport("dorroro.dll")]
        internal static extern int NewsLinkList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int NewsLinkList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void NewsLinkList_release(int list);

        internal NewsLinkList(int pointer) : base(pointer, NewsLinkList_getItem, NewsLinkList_getCount, NewsLinkList_release)
        {}

        internal override NewsLink GetInstance(int value)
        {
            return new NewsLink(value);
        }
    }
}
