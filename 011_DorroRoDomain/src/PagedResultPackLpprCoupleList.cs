/*
 * Typed view over a native list of PagedResultPackLpprCouple items. The base list uses the three
 * native functions passed in for indexing, counting and release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultPackLpprCoupleList : AbstractDalverexList<PagedResultPackLpprCouple>
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultPackLpprCoupleList_getItem(int list, int index);
      [DllImport("dorroro.dll")] internal static extern int PagedResultPackLpprCoupleList_getCount(int list);
      [DllImport("dorroro.dll")] internal static extern void PagedResultPackLpprCoupleList_release(int list);

      internal PagedResultPackLpprCoupleList(int pointer)
         : base(pointer, PagedResultPackLpprCoupleList_getItem, PagedResultPackLpprCoupleList_getCount, PagedResultPackLpprCoupleList_release)
      {
      }

      internal override PagedResultPackLpprCouple GetInstance(int value)
      {
         // Returns a separate wrapper per call; that wrapper's finalizer releases the handle if it
         // was not disposed.
         return new PagedResultPackLpprCouple(value);
      }
   }
}
