/*
 * Wraps a native list of PagedResultOtherIndication items. Item lookup, counting and release go
 * through the three native functions handed to the base constructor.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultOtherIndicationList : AbstractDalverexList<PagedResultOtherIndication>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultOtherIndicationList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultOtherIndicationList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultOtherIndicationList_release(int list);

      internal PagedResultOtherIndicationList(int pointer)
         : base(pointer, PagedResultOtherIndicationList_getItem, PagedResultOtherIndicationList_getCount, PagedResultOtherIndicationList_release)
      {
      }

      internal override PagedResultOtherIndication GetInstance(int value)
      {
         // Wraps the handle in a new bean, whose finalizer releases it if it was not disposed
         // first.
         return new PagedResultOtherIndication(value);
      }
   }
}
