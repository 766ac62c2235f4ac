/*
 * Typed list over native PagedResultProductRange handles: the base constructor is given the native
 * item, count and release entry points for this list type, and GetInstance wraps each item handle
 * in a PagedResultProductRange.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultProductRangeList : AbstractDalverexList<PagedResultProductRange>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductRangeList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductRangeList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultProductRangeList_release(int list);

    internal PagedResultProductRangeList(int pointer) : base(pointer, PagedResultProductRangeList_getItem, PagedResultProductRangeList_getCount, PagedResultProductRangeList_release) { }

    internal override PagedResultProductRange GetInstance(int value)
    {
      // Each call returns a new wrapper object around the given handle.
      return new PagedResultProductRange(value);
    }
  }
}
