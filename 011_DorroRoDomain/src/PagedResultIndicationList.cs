/*
 * Typed view over a native list of PagedResultIndication items. The base list handles indexing,
 * counting and release through the three native functions passed in.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultIndicationList : AbstractDalverexList<PagedResultIndication>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndicationList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndicationList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultIndicationList_release(int list);

      internal PagedResultIndicationList(int pointer)
         : base(pointer, PagedResultIndicationList_getItem, PagedResultIndicationList_getCount, PagedResultIndicationList_release)
      {
      }

      internal override PagedResultIndication GetInstance(int value)
      {
         // Returns a separate wrapper for each call; that wrapper's finalizer releases the handle
         // if it was not disposed.
         return new PagedResultIndication(value);
      }
   }
}
