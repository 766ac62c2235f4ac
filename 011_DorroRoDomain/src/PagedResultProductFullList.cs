/*
 * Typed list over native PagedResultProductFull handles; the base class gets this type's native
 * item, count and release functions, and GetInstance supplies the wrapper for each item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultProductFullList : AbstractDalverexList<PagedResultProductFull>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductFullList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductFullList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultProductFullList_release(int list);

    internal PagedResultProductFullList(int pointer) : base(pointer, PagedResultProductFullList_getItem, PagedResultProductFullList_getCount, PagedResultProductFullList_release) { }

    internal override PagedResultProductFull GetInstance(int value)
    {
      // A new wrapper is made on each call; no instance is reused.
      return new PagedResultProductFull(value);
    }
  }
}
