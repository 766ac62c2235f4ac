/*
 * Exposes a native list of PagedResultPack items. The base list gets the native item, count and
 * release calls, and GetInstance wraps an item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultPackList : AbstractDalverexList<PagedResultPack>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultPackList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultPackList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultPackList_release(int list);

      internal PagedResultPackList(int pointer)
         : base(pointer, PagedResultPackList_getItem, PagedResultPackList_getCount, PagedResultPackList_release)
      {
      }

      internal override PagedResultPack GetInstance(int value)
      {
         // Each call gives a new bean; its finalizer releases the handle unless it was disposed.
         return new PagedResultPack(value);
      }
   }
}
