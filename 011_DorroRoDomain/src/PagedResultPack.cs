/*
 * Fronts a native paged pack result under the integer handle in _pointer. The three page
 * properties return live native values on every read, and Result wraps the native result handle in
 * a PackList.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultPack : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultPack_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultPack_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultPack_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultPack_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultPack_release(int list);

      internal PagedResultPack(int pointer) : base(pointer) { }

      ~PagedResultPack()
      {
         // The 0 check pairs with Dispose, which zeroes _pointer after releasing it.
         if (_pointer != 0)
         {
            PagedResultPack_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultPack_release(_pointer);
         // Without this reset the finalizer would release the same handle again; getters called
         // afterwards send 0 to the native side.
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultPack_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultPack_getPageSize(_pointer); }
      }

      public PackList Result
      {
         // Each read creates a new PackList object.
         get { return new PackList(PagedResultPack_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultPack_getRowCount(_pointer); }
      }
   }
}
