/*
 * Wraps a native paged result of pack and LPPR couples, held under the integer handle in _pointer.
 * The page properties read from dorroro.dll on every access. Result wraps the native result handle
 * in a PackageLpprCoupleList; that type's name differs from this class's Pack prefix.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultPackLpprCouple : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultPackLpprCouple_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultPackLpprCouple_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultPackLpprCouple_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultPackLpprCouple_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultPackLpprCouple_release(int list);

      internal PagedResultPackLpprCouple(int pointer) : base(pointer) { }

      ~PagedResultPackLpprCouple()
      {
         // A handle already released by Dispose is 0 here, so the finalizer leaves it alone.
         if (_pointer != 0)
         {
            PagedResultPackLpprCouple_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultPackLpprCouple_release(_pointer);
         // The reset to 0 keeps the finalizer from releasing the handle a second time. After it,
         // the getters would pass 0 to the native functions.
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultPackLpprCouple_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultPackLpprCouple_getPageSize(_pointer); }
      }

      public PackageLpprCoupleList Result
      {
         // Each read builds a new PackageLpprCoupleList around a freshly fetched handle.
         get { return new PackageLpprCoupleList(PagedResultPackLpprCouple_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultPackLpprCouple_getRowCount(_pointer); }
      }
   }
}
