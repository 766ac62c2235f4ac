/*
 * Typed list over native PagedResultRoute handles, handing the base class the native item, count
 * and release functions and wrapping each item handle through GetInstance.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultRouteList : AbstractDalverexList<PagedResultRoute>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultRouteList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultRouteList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultRouteList_release(int list);

    internal PagedResultRouteList(int pointer) : base(pointer, PagedResultRouteList_getItem, PagedResultRouteList_getCount, PagedResultRouteList_release) { }

    internal override PagedResultRoute GetInstance(int value)
    {
      // Creates a new PagedResultRoute per call over the handle passed in.
      return new PagedResultRoute(value);
    }
  }
}
