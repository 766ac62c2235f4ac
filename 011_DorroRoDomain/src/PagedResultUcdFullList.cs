/*
 * Typed list over native PagedResultUcdFull handles; the base receives this type's native item,
 * count and release functions, and GetInstance wraps an item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultUcdFullList : AbstractDalverexList<PagedResultUcdFull>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcdFullList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcdFullList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultUcdFullList_release(int list);

    internal PagedResultUcdFullList(int pointer) : base(pointer, PagedResultUcdFullList_getItem, PagedResultUcdFullList_getCount, PagedResultUcdFullList_release) { }

    internal override PagedResultUcdFull GetInstance(int value)
    {
      // No caching: a new PagedResultUcdFull is built for every handle given.
      return new PagedResultUcdFull(value);
    }
  }
}
