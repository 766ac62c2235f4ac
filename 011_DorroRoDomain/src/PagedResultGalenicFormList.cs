/*
 * Wraps a native list of PagedResultGalenicForm items. Lookup, counting and release are delegated
 * to the three native functions passed to the base constructor.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultGalenicFormList : AbstractDalverexList<PagedResultGalenicForm>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultGalenicFormList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultGalenicFormList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultGalenicFormList_release(int list);

      internal PagedResultGalenicFormList(int pointer)
         : base(pointer, PagedResultGalenicFormList_getItem, PagedResultGalenicFormList_getCount, PagedResultGalenicFormList_release)
      {
      }

      internal override PagedResultGalenicForm GetInstance(int value)
      {
         // Wraps the handle in a new bean, whose finalizer releases it if it was not disposed.
         return new PagedResultGalenicForm(value);
      }
   }
}
