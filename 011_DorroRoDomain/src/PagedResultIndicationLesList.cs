/*
 * Exposes a native list of PagedResultIndicationLes items. The base list is given the native
 * getItem, getCount and release functions, and GetInstance wraps an integer item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultIndicationLesList : AbstractDalverexList<PagedResultIndicationLes>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndicationLesList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndicationLesList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultIndicationLesList_release(int list);

      internal PagedResultIndicationLesList(int pointer)
         : base(pointer, PagedResultIndicationLesList_getItem, PagedResultIndicationLesList_getCount, PagedResultIndicationLesList_release)
      {
      }

      internal override PagedResultIndicationLes GetInstance(int value)
      {
         // Each call returns a new bean. Its finalizer releases the handle unless it was disposed
         // first.
         return new PagedResultIndicationLes(value);
      }
   }
}
