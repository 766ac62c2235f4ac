/*
 * Typed list over native PagedResultUnit handles: the base constructor gets the native item, count
 * and release functions for this type, and GetInstance wraps each item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultUnitList : AbstractDalverexList<PagedResultUnit>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUnitList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUnitList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultUnitList_release(int list);

    internal PagedResultUnitList(int pointer) : base(pointer, PagedResultUnitList_getItem, PagedResultUnitList_getCount, PagedResultUnitList_release) { }

    internal override PagedResultUnit GetInstance(int value)
    {
      // Each call yields a new PagedResultUnit.
      return new PagedResultUnit(value);
    }
  }
}
