/*
 * Exposes a native list of PagedResultProduct items. The base list gets the native item, count and
 * release calls, and GetInstance wraps an item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultProductList : AbstractDalverexList<PagedResultProduct>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultProductList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultProductList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultProductList_release(int list);

      internal PagedResultProductList(int pointer)
         : base(pointer, PagedResultProductList_getItem, PagedResultProductList_getCount, PagedResultProductList_release)
      {
      }

      internal override PagedResultProduct GetInstance(int value)
      {
         // Creates a new bean on every call; that bean's finalizer releases the handle unless it
         // was disposed.
         return new PagedResultProduct(value);
      }
   }
}
