/*
 * Gives managed access to a native paged product result through the integer handle in _pointer.
 * PageNumber, PageSize and RowCount forward to dorroro.dll on each read, and Result wraps the
 * native result handle in a ProductList.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultProduct : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultProduct_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultProduct_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultProduct_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultProduct_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultProduct_release(int list);

      internal PagedResultProduct(int pointer) : base(pointer) { }

      ~PagedResultProduct()
      {
         // A value of 0 means Dispose has already released this handle.
         if (_pointer != 0)
         {
            PagedResultProduct_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultProduct_release(_pointer);
         // Zeroing here prevents a second release in the finalizer. Read the properties before
         // this call, since afterwards they pass 0 to the native functions.
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultProduct_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultProduct_getPageSize(_pointer); }
      }

      public ProductList Result
      {
         // Each read creates a new ProductList object.
         get { return new ProductList(PagedResultProduct_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultProduct_getRowCount(_pointer); }
      }
   }
}
