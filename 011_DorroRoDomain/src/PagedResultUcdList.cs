/*
 * Typed list over native PagedResultUcd handles, binding the native item, count and release
 * functions for the base class and wrapping item handles in GetInstance.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultUcdList : AbstractDalverexList<PagedResultUcd>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcdList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcdList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultUcdList_release(int list);

    internal PagedResultUcdList(int pointer) : base(pointer, PagedResultUcdList_getItem, PagedResultUcdList_getCount, PagedResultUcdList_release) { }

    internal override PagedResultUcd GetInstance(int value)
    {
      // Returns a new wrapper on each call over the same handle value.
      return new PagedResultUcd(value);
    }
  }
}
